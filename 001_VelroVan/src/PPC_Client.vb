Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Xml

''' <summary>
''' Handles one device connection accepted by the server. The constructor registers the instance in
''' the shared PPCClients table under the remote endpoint text and starts an asynchronous read.
''' ReceiveMessage splits each read into bracket-tagged ASCII commands and answers them through
''' SendMessage. File payloads travel over a second, short-lived TcpListener on the port held in
''' FTPPoort, through FtpSend and FtpReceive. Instances share module-level state: PPCClients, the
''' gsPoorten port pool, gsLastIP, objPPC.Busy and gbVerbindingsfout. Each teardown block runs
''' ReleasePort, PPCClients.Remove, ReleaseIPAddress, ResetColorsInspectors and Close, in that
''' order.
''' </summary>
Public Class PPC_Client
#Region "1) Variabelen & Propertys"
    Private Shared FileSize As Integer
    ''' <summary>
    ''' Filled from the first |-field of a [NickName] command and empty until then. Other instances
    ''' are found by comparing this field while ignoring case and surrounding spaces. It also names
    ''' the per-device folders under gsDirDataSend and gsDirDataReceived.
    ''' </summary>
    Public NickName As String
    ''' <summary>
    ''' The accepted connection. Its NetworkStream carries the commands, and it is also the object
    ''' SendMessage and ReceiveMessage lock on, so writes and EndRead/BeginRead calls never run at
    ''' the same time.
    ''' </summary>
    Public MyClient As TcpClient
    ''' <summary>
    ''' Remote endpoint text, with the address and port joined by a colon. It is the key in
    ''' PPCClients and the value compared against gsPoorten(...).IP and gsLastIP(...), so two
    ''' connections from one address stay separate entries.
    ''' </summary>
    Public IP As String
    Public IPSub As String

    '
    ' (verzending)  PPC.EXE >> New >> pbEndlist = False			
    '				PPC.EXE >> Done >> pbEndlist = True			

    ' (ontvangst)	PPC.EXE >> New >> pbEndlist = False			
    '				PPC.EXE >> Done >> pbEndlist = True			
    Public pbEndList As Boolean
    ''' <summary>
    ''' Client type, set from the second |-field of [NickName] or replaced by a [Type] command. It
    ''' picks the subfolder gsDirDataSend\&lt;nickname&gt;\&lt;Type&gt;\ used by [SendFilesType],
    ''' [Deleted] and the .OPD clean-ups, so a [Type] command has to arrive before any
    ''' [SendFilesType] that depends on it.
    ''' </summary>
    Public [Type] As String
    ''' <summary>
    ''' Set True after [NoFile] and after a [PushFile] upload finishes. The Done(False) call made
    ''' before a server push resets it, and Done() reads it.
    ''' </summary>
    Private lbDone As Boolean
    ''' <summary>
    ''' Third |-field of [NickName], trimmed. InspectorExists writes it to the version ini and to
    ''' the status file.
    ''' </summary>
    Public Versie As String
    Public List As New ListBox
    Public ListFileCreationTime As DateTime
    ' Indien lbAccept = False, dan er wordt een autom. registratie vanuit SERVER gedaan 
    '    (niet vanuit IP adres van SERVER PC)
    Public lbAccept As Boolean = True
    ''' <summary>
    ''' Read and written only through the overloaded GedaanTestNieuwKlaarzetten pair. A successful
    ''' logon clears it on the matching client.
    ''' </summary>
    Private lsGedaanTestNieuwKlaarzetten As String
    ''' <summary>
    ''' Set to "APEXSentProjects" at logon when Type equals that text ignoring case, and empty
    ''' otherwise. FtpReceive uses it to unpack into gsDirAPEXDataReceived and to hand the whole zip
    ''' to VerwerkOntvangen instead of sorting its files.
    ''' </summary>
    Public APEXSent As String = ""
    ''' <summary>
    ''' Empty unless the last [SendFilesType] reply sent the fixed project package. [Received]
    ''' passes it on to VerwerkVerzonden.
    ''' </summary>
    Public PackageName As String = ""


#Region "1a) Variabelen TcpClient"
    ''' <summary>
    ''' Receive buffer, sized once in the constructor to the socket's ReceiveBufferSize. Both the
    ''' async read and FtpReceive's data loop fill it. ReceiveMessage has already decoded the read
    ''' bytes into a string before any handler calls FtpReceive, so the command being processed is
    ''' not affected by that reuse.
    ''' </summary>
    Private data() As Byte
    ''' <summary>
    ''' Target stream that FtpReceive opens through OpenFileStream. The errExit blocks and Close
    ''' close it.
    ''' </summary>
    Private fs As FileStream

    ''' <summary>
    ''' Holds a [Received] command whose payload has no CRLF yet. The next read is appended to it
    ''' before splitting, so a command cut across two reads is processed once it is complete.
    ''' </summary>
    Public gsRestandmessageReceived As String = ""

    ''' <summary>
    ''' Backing field for FTPPoort.
    ''' </summary>
    Private liFTPPoort As Integer
    ''' <summary>
    ''' Port of the data listener for this device. The logon handler stores either a pool port or
    ''' gsFTPPort here, and FtpSend and FtpReceive bind to gsMyIp on it, so each device served from
    ''' the pool gets its own listener port.
    ''' </summary>
    Public Property FTPPoort() As Integer
        Get
            Return liFTPPoort
        End Get
        Set(ByVal value As Integer)
            liFTPPoort = value
        End Set
    End Property

    ''' <summary>
    ''' Progress state passed to delUpdateVoortgang. FtpSend hides the window through it when a send
    ''' fails.
    ''' </summary>
    Public myVoortGang As VoortGangStruct = New VoortGangStruct

    ''' <summary>
    ''' Each member maps onto one control of frmTcpVoortgang, and UpdateVoortgang applies them.
    ''' </summary>
    Public Structure VoortGangStruct
        Public Visible As Boolean
        Public Header As String
        Public text As String
        Public ProgressBarVisible As Boolean
        Public ProgressBarMax As Integer
        Public ProgressBarValue As Integer
    End Structure

    ''' <summary>
    ''' Signature used to marshal UpdateVoortgang onto the UI thread with frmHoofdmenu.Invoke,
    ''' because the transfer code runs on the socket callback thread.
    ''' </summary>
    Public Delegate Sub delUpdateVoortgangType(ByVal objStruct As VoortGangStruct)
    Public delUpdateVoortgang As delUpdateVoortgangType = AddressOf UpdateVoortgang

#End Region
#End Region

#Region "3.1) Constructor"

#Region "Sub New(ByVal client As TcpClient)"
    ''' <summary>
    ''' Stores the connection, marks a connection that comes from the server's own address,
    ''' registers the instance in PPCClients and starts the read chain. Registration waits for
    ''' objPPC.Busy to drop and raises it around the table change. The catch lowers it again, so a
    ''' failed start does not keep later constructors spinning.
    ''' </summary>
    Public Sub New(ByVal client As TcpClient)
        ToLog("PPC_Client Sub New Start")

        Try
            MyClient = client
            ' RemoteEndPoint.ToString gives "address:port" for IPv4, so the key includes the
            ' device's source port.
            IP = MyClient.Client.RemoteEndPoint.ToString()

#Region "Test Afdelingserver"
            ToLog("PPC_Client Sub New: " & IP.ToString)
            ' The address part before the first colon is compared with gsMyIp. A match means the
            ' connection comes from the server machine itself.
            Dim lsIPSub As String = IP.Substring(0, IP.IndexOf(":"))
            If lsIPSub = gsMyIp Then
                lbAccept = False
            End If
#End Region

#Region "Nodige code bij elke Begin"
            Dim liX As Integer = 0
            ' Spins, pumping window messages with DoEvents, until no other code holds objPPC.Busy.
            ' The flag is then raised, so the PPCClients update below runs alone among the code
            ' that checks it.
            Do While objPPC.Busy
                Application.DoEvents()
            Loop
            objPPC.Busy = True
            ' A stale entry with the same endpoint is removed first, so the Add below leaves
            ' exactly one instance per key.
            If PPCClients.Contains(IP) Then
                ToLog("PPC_Client Sub New Remove, bestond al")
                PPCClients.Remove(IP)
            End If
            PPCClients.Add(IP, Me)
            ToLog("PPC_Client Sub New: NewClientTimerTemp ACTIVE UITZETTEN")
            gbActiveNewClientTimerTemp = False
            Application.DoEvents()
            objPPC.Busy = False
#End Region
            ' BeginRead fills data and calls ReceiveMessage on a pool thread. ReceiveMessage
            ' re-arms the read itself at its end, so this call starts a chain that runs until a
            ' handler returns early or the session is torn down.
            data = New Byte(MyClient.ReceiveBufferSize - 1) {}
            ToLog("PPC_Client Sub New: Call BeginRead")
            MyClient.GetStream().BeginRead(data, 0, MyClient.ReceiveBufferSize, AddressOf ReceiveMessage, Nothing)
        Catch excep As Exception
            ToLog("PPC_Client Sub New: ERROR=" & excep.Message)
            objPPC.Busy = False
        End Try
    End Sub
#End Region

#Region "Public Sub Done(ByVal flag As Boolean)"
    ''' <summary>
    ''' Setter half of the Done pair; the push code passes False before announcing a file.
    ''' </summary>
    Public Sub Done(ByVal flag As Boolean)
        lbDone = flag
    End Sub
#End Region
#Region "Public Function Done() As Boolean"
    Public Function Done() As Boolean
        Return lbDone
    End Function
#End Region
#End Region

#Region "Public Sub GedaanTestNieuwKlaarzetten(ByVal lsTekst As String)"
    Public Sub GedaanTestNieuwKlaarzetten(ByVal lsTekst As String)
        lsGedaanTestNieuwKlaarzetten = lsTekst
    End Sub
#End Region

#Region "Public Function GedaanTestNieuwKlaarzetten() As String"
    Public Function GedaanTestNieuwKlaarzetten() As String
        Return lsGedaanTestNieuwKlaarzetten
    End Function
#End Region

#Region "3.2) Message"

#Region "UpdateVoortgang"
    ''' <summary>
    ''' Runs on the UI thread through delUpdateVoortgang. Maximum is assigned before Value because a
    ''' ProgressBar rejects a Value outside Minimum..Maximum; the opposite order could throw
    ''' whenever the new value exceeds the old maximum.
    ''' </summary>
    Public Sub UpdateVoortgang(ByVal objStruct As VoortGangStruct)
        ' The transfer progress window shows what the structure holds.
        With frmTcpVoortgang
            .Text = objStruct.Header
            .lblTekst.Text = objStruct.text
            .ProgressBarDownload.Visible = objStruct.ProgressBarVisible
            .ProgressBarDownload.Maximum = objStruct.ProgressBarMax
            .ProgressBarDownload.Value = objStruct.ProgressBarValue
            .Visible = objStruct.Visible
        End With
    End Sub
#End Region

#Region "SendMessage(ByVal message As String)"
    ''' <summary>
    ''' Encodes the text as ASCII, so characters outside that range become '?', and writes it in one
    ''' call. No terminator is added; callers that need one append vbCrLf themselves. A write
    ''' failure means the device is gone, so the catch runs the same teardown as a closed read.
    ''' </summary>
    Public Sub SendMessage(ByVal message As String)
        ToLog("SendMessage: " & message)
        Try
            ' Locks on the same stream object ReceiveMessage locks, so a send from another thread
            ' cannot interleave with EndRead/BeginRead or with a second send.
            SyncLock MyClient.GetStream
                Dim my As NetworkStream = MyClient.GetStream
                Dim data As Byte() = Encoding.ASCII.GetBytes(message)
                my.Write(data, 0, data.Length)
                my.Flush()
            End SyncLock

        Catch ex As Exception
            ' The status text and VerstuurVoorgang run only while the key is still in PPCClients,
            ' so a second teardown of the same session does not report twice.
            ReleasePort(IP)
            If PPCClients.Contains(IP) Then
                frmHoofdmenu.StatusText(TEKST(174) & " " & NickName, True, True)
                VerstuurVoorgang()
            End If
            PPCClients.Remove(IP)
            ReleaseIPAddress(IP)
            ResetColorsInspectors()
            Me.Close()
        End Try
    End Sub
#End Region

#Region "Receive"
    ''' <summary>
    ''' Callback of the async read. It ends the read and treats zero bytes as a closed connection.
    ''' Otherwise it decodes the bytes as ASCII, prefixes any held [Received] fragment, splits the
    ''' text into commands at '[' and handles each one, then re-arms the read. The inner catch tears
    ''' the session down and calls SetRestartToken when the key is still registered. The outer catch
    ''' only logs, covering failures inside that teardown.
    ''' </summary>
    Public Sub ReceiveMessage(ByVal ar As IAsyncResult)
        Try
            Try
                Dim bytesRead As Integer
                SyncLock MyClient.GetStream
                    ' EndRead runs under the same lock as the writes in SendMessage.
                    bytesRead = MyClient.GetStream.EndRead(ar)
                End SyncLock
                ' A read of zero bytes means the peer closed its side. The session is torn down,
                ' and the Return ends the read chain.
                If bytesRead < 1 Then
                    ToLog("ReceiveMessage call ReleasePort IP=" & IP)
                    ReleasePort(IP)
                    If PPCClients.Contains(IP) Then
                        ToLog("Contains=True")
                        frmHoofdmenu.StatusText(TEKST(174) & " " & NickName, True, True)
                        VerstuurVoorgang()
                    End If
                    PPCClients.Remove(IP)
                    ReleaseIPAddress(IP)
                    ResetColorsInspectors()
                    Me.Close()
                    Return
                End If

#Region "Verwerk Message"
                Dim message As String
                message = Encoding.ASCII.GetString(data, 0, bytesRead)
                ' Example: a read ending in "[Received]insp1|C:\d\P1" without CRLF is held back.
                ' The next read "|ASB\r\n" then produces "[Received]insp1|C:\d\P1|ASB\r\n", which
                ' the [Received] handler can finish.
                If gsRestandmessageReceived.Trim <> "" Then
                    ToLog("gsRestandmessageReceived: " & gsRestandmessageReceived)
                    message = gsRestandmessageReceived & message
                    gsRestandmessageReceived = ""
                End If
                ToLog("messageReceived: " & message)

#Region "Maak lijst van verschillende messages"
                Dim lsMessages() As String
                ' Splitting removes every '['. Element 0 is whatever came before the first
                ' bracket, which is empty when the text starts with one. For example,
                ' "[Ping]\r\n[Type]LRS" gives "", "Ping]\r\n" and "Type]LRS". A '[' inside a
                ' payload splits that payload as well.
                lsMessages = message.Split("["c)
                Dim i As String
#End Region

#Region "Messages in lijst verwerken"
                For Each i In lsMessages

                    ' Puts the bracket back so the StartsWith tests see the full tag. The leading
                    ' element becomes "[" and matches no branch.
                    i = "[" & i
#Region "[NickName]"
                    If i.StartsWith("[NickName]") Then
                        If lbAccept Then '(indien False, dan komt de communicatie vanaf de server pc +0146 
                            ' 10 is the length of "[NickName]". The rest reads
                            ' "nickname|type|version|flex|flag".
                            NickName = i.Substring(10)
                            ToLog("[NickName] received=" & NickName.ToString)
                            Dim lsSentence() As String = NickName.Split("|"c)
                            ' Resizing to eleven slots lets fields 1 to 4 be read even when the
                            ' device sends fewer, with missing slots left as Nothing. For example,
                            ' "insp1|LRS|2.1" leaves slots 3 and 4 as Nothing.
                            ReDim Preserve lsSentence(10)
                            NickName = lsSentence(0)
                            [Type] = lsSentence(1)
                            Versie = ""
                            If lsSentence.Length >= 3 Then
                                Versie = Trim(lsSentence(2))
                            End If
                            Dim lsFlexTCP As String = ""
#Region "Get FlexConnect Nickname"
                            ' VB string comparison treats Nothing as equal to vbNullString, so a
                            ' missing fourth field leaves lsFlexTCP empty and the fixed port is
                            ' used later.
                            If lsSentence(3) <> vbNullString Then
                                lsFlexTCP = Trim(lsSentence(3))
                            End If
#End Region
#Region "Get FlagEindcontrole"
                            ' The flag is global and reset at every logon. It becomes True only
                            ' when field 5 is exactly "1" or, further down, when Type is
                            ' gsNameAsbestEindcontrole. FtpReceive reads it to choose
                            ' gsDirResultsAsbestEindcontrole for received .ASB and .ECB files.
                            gbFlagEindcontrole = False
                            If Not IsNothing(lsSentence(4)) Then
                                If lsSentence(4) = "1" Then
                                    gbFlagEindcontrole = True
                                End If
                            End If
#End Region
#Region "EditV2"
                            APEXSent = ""
                            If [Type].ToUpper = "APEXSentProjects".ToUpper Then
                                APEXSent = "APEXSentProjects"
                            End If
#End Region
                            ToLog("Type: " & [Type].ToString)
                            ToLog("NickName: " & NickName.ToString)
                            ToLog("Versie: " & Versie.ToString)
                            ToLog("FlexTCP: " & lsFlexTCP.ToString)
                            ToLog("APEXSent: " & APEXSent.ToString)

                            ' A rejected device gets a type-specific status line: the "PROGR" text
                            ' when the module's mode flag is "0", otherwise the "INSP" text. It
                            ' then gets a [NOTACCEPTED] reply and is dropped from PPCClients.
                            ' Return skips the BeginRead at the end of ReceiveMessage, so no
                            ' further commands from this connection are read. The Case labels are
                            ' compared with the upper-cased Type, so the name globals only match
                            ' while they hold upper-case text.
                            If Not InspectorExists(NickName, [Type], Versie.ToString) Then
                                Dim lsProjectIsNotOpen As String = ""
                                Select Case [Type].ToUpper
                                    Case gsNameBST
                                        If gsModusBSTCEPLUS = "0" Then
                                            lsProjectIsNotOpen = InspectorExistsTekst(262, NickName.ToString, "PROGR")
                                        Else
                                            lsProjectIsNotOpen = InspectorExistsTekst(230, NickName.ToString, "INSP")
                                        End If
                                    Case gsNameAsbest
                                        If gsModusASBEST = "0" Then
                                            lsProjectIsNotOpen = InspectorExistsTekst(263, NickName.ToString, "PROGR")
                                        Else
                                            lsProjectIsNotOpen = InspectorExistsTekst(231, NickName.ToString, "INSP")
                                        End If
                                    Case gsNameAsbestEindcontrole
                                        If gsModusASBEST = "0" Then
                                            lsProjectIsNotOpen = InspectorExistsTekst(2078, NickName.ToString, "PROGR")
                                        Else
                                            lsProjectIsNotOpen = InspectorExistsTekst(2079, NickName.ToString, "INSP")
                                        End If
                                    Case gsNameLRS
                                        If gsModusPOCKETLRS = "0" Then
                                            lsProjectIsNotOpen = InspectorExistsTekst(261, NickName.ToString, "PROGR")
                                        Else
                                            lsProjectIsNotOpen = InspectorExistsTekst(232, NickName.ToString, "INSP")
                                        End If
                                    Case "APEXProjects_A".ToUpper, "APEXProjects_B".ToUpper
                                        If gsModusAPEX = "0" Then
                                            lsProjectIsNotOpen = InspectorExistsTekst(2056, NickName.ToString, "PROGR")
                                        Else
                                            lsProjectIsNotOpen = InspectorExistsTekst(232, NickName.ToString, "INSP")
                                        End If
                                    Case "APEXSentProjects".ToUpper
                                        If gsModusAPEX = "0" Then
                                            lsProjectIsNotOpen = InspectorExistsTekst(2059, NickName.ToString, "PROGR")

                                        Else
                                            lsProjectIsNotOpen = InspectorExistsTekst(232, NickName.ToString, "INSP")
                                        End If

                                End Select
                                frmHoofdmenu.StatusText(lsProjectIsNotOpen, True, True)
                                SendMessage("[NOTACCEPTED]")
                                PPCClients.Remove(IP)
                                Return
                            End If
                            ' From here on the device is accepted: the status text is built,
                            ' pending .OPD files are cleared, the client entry is found and a data
                            ' port is picked.
                            ToLog("Inspecteur geaccepteerd: " & NickName.ToString)
                            Dim lsVerzonden As String = TEKST(274)
                            Select Case [Type].ToUpper
                                Case gsNameBST
                                    lsVerzonden = lsVerzonden & " " & TEKST(262)
                                Case gsNameLRS
                                    lsVerzonden = lsVerzonden & " " & TEKST(261)
                                Case gsNameAsbest
                                    lsVerzonden = lsVerzonden & " " & TEKST(263)
                                Case gsNameAsbestEindcontrole
                                    gbFlagEindcontrole = True
                                    lsVerzonden = lsVerzonden & " " & TEKST(2076)
                                Case "APEXProjects_A".ToUpper
                                    lsVerzonden = lsVerzonden & " " & TEKST(2057)
                                Case "APEXProjects_B".ToUpper
                                    lsVerzonden = lsVerzonden & " Opvragen projecten APEX voor Rapportage"
                                Case "APEXSentProjects".ToUpper
                                    lsVerzonden = lsVerzonden & " " & TEKST(2060)
                            End Select

                            ToLog("Verwijder OPD")
                            'Verwijder .opd file
                            If LigtBinnenMap(gsDirDataSend, gsDirDataSend & NickName & "\" & [Type] & "\") Then
                                DeleteFiles(gsDirDataSend & NickName & "\" & [Type] & "\", "*.OPD")
                            End If
                            ToLog("Verwijder OPD UIT")
                            Dim myClientPPC As System.Collections.DictionaryEntry
                            Dim lbMatch As Boolean = False
                            ToLog("Zoek de client")
                            ' Walks PPCClients for an entry whose NickName matches this logon,
                            ' ignoring case and surrounding spaces. This instance is already
                            ' registered and now carries the nickname, so the walk finds either it
                            ' or another connection using the same nickname, whichever the table
                            ' enumerates first. That entry receives the cleared flag and the port.
                            For Each myClientPPC In PPCClients
                                If CType(myClientPPC.Value, PPC_Client).NickName.ToUpper.Trim = NickName.ToUpper.Trim Then
                                    lbMatch = True
                                    Exit For
                                End If
                            Next
                            ToLog("lbMatch=" & lbMatch.ToString)
                            If lbMatch Then
                                CType(myClientPPC.Value, PPC_Client).GedaanTestNieuwKlaarzetten("")
                            End If
                            ToLog("Zoek poort")
                            ' The fixed port is used unless the device asked for a pooled one by
                            ' sending "1" in field 4.
                            Dim li As Integer = gsFTPPort
                            If lsFlexTCP = "1" Then
                                If giNrPoorten > 0 Then
                                    Dim liX As Integer
                                    ' The first pass frees any pooled port marked used for more
                                    ' than 600 seconds, which returns ports whose holder never
                                    ' released them. The second pass takes the first free slot in
                                    ' array order and stamps it with the time and this endpoint,
                                    ' so ReleasePort can free it later. If every slot is busy, li
                                    ' keeps gsFTPPort.
                                    For liX = 0 To giNrPoorten - 1
                                        ToLog("Test poort=" & gsPoorten(liX).Number)
                                        If gsPoorten(liX).Used = "1" Then
                                            ToLog("    > Used!")
                                            ToLog("    > " & gsPoorten(liX).TimeUsed.ToString)
                                            'liUitlooptijd = 10 minuten
                                            If DateTime.Now.Subtract(gsPoorten(liX).TimeUsed).TotalSeconds > 600 Then
                                                ' Als de poort te lang gebruikt is, dan weer vrijgeven
                                                ToLog("    > Vrijgeve!")
                                                gsPoorten(liX).Used = "0"
                                            End If
                                        End If
                                    Next
                                    ToLog("Zoek vrije poort")
                                    For liX = 0 To giNrPoorten - 1
                                        If gsPoorten(liX).Used = "0" Then
                                            ToLog("Index eerste vrije poort=" & liX.ToString)
                                            ToLog("Vrij=" & gsPoorten(liX).Number)
                                            li = gsPoorten(liX).Number
                                            gsPoorten(liX).TimeUsed = Now
                                            gsPoorten(liX).Used = "1"
                                            gsPoorten(liX).IP = IP
                                            Exit For
                                        End If
                                    Next
                                End If
                                ToLog("Vervolgen")
                                frmHoofdmenu.StatusText(TEKST(172) & " " & NickName & ", " & lsVerzonden & ", " & TEKST(24) & " " & li.ToString, True, True)
                                ' The reply carries the port and a closing bar, for example
                                ' "[ACCEPTED]5002|".
                                SendMessage("[ACCEPTED]" & li.ToString & "|")
                                CType(myClientPPC.Value, PPC_Client).FTPPoort = li.ToString
                            Else
                                frmHoofdmenu.StatusText(TEKST(172) & " " & NickName & ", " & lsVerzonden, True, True)
                                SendMessage("[ACCEPTED]")
                                ' Without a pooled port the reply carries no number, and the entry
                                ' uses gsFTPPort.
                                CType(myClientPPC.Value, PPC_Client).FTPPoort = gsFTPPort
                            End If
                        End If
#End Region
#Region "[NoFile]"
                    ElseIf i.StartsWith("[NoFile]") Then

                        lbDone = True
#End Region
#Region "[StartProject]"
                    ElseIf i.StartsWith("[StartProject]") Then
                        '
                        ' (verzending)  PPC.EXE >> New >> pbEndlist = False			
                        '				PPC.EXE >> Done >> pbEndlist = True			

                        ' (ontvangst)	PPC.EXE >> New >> pbEndlist = False			
                        '				PPC.EXE >> Done >> pbEndlist = True		
#End Region
#Region "[EndProject]"
                    ElseIf i.StartsWith("[EndProject]") Then

                        ' (verzending)  PPC.EXE >> New >> pbEndlist = False			
                        '				PPC.EXE >> Done >> pbEndlist = True			
#End Region
#Region "[ReceivedEXE]"
                    ElseIf i.StartsWith("[ReceivedEXE]") Then
                        ToLog("Verwerk [ReceivedEXE]")
                        ' 13 is the length of "[ReceivedEXE]". The payload "nickname|type|file"
                        ' ends at the first CRLF. Without one, the computed length is negative,
                        ' the Substring throws, and the catch tears the session down.
                        Dim lsMessage As String = i.Substring(13)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)

                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        ' Five slots, so fields 1 and 2 exist even when the device omits them.
                        ReDim Preserve lsRest(4)
                        Dim lsType As String = lsRest(1).ToString
                        Dim lsFile As String = lsRest(2).ToString
                        lsMessage = lsRest(0).ToString
                        ' The folder is built from names sent by the device. Continue For skips
                        ' only this command when LigtBinnenMap finds the folder outside
                        ' gsDirDataSend.
                        If Not LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & lsType & "\") Then
                            ToLog("Map buiten gsDirDataSend: " & lsMessage & "\" & lsType)
                            Continue For
                        End If
                        ' The device reports which executable it installed, and that copy plus
                        ' Update.ini are removed from its send folder, so [SendFilesType] no
                        ' longer counts them. Three file names are matched case-insensitively; any
                        ' other value removes the default executable.
                        If lsFile.ToLower = "probis asbest 2014.exe" Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\probis asbest 2014.exe")
                        ElseIf lsFile.ToLower = "probis asbest eindcontrole 2016.exe" Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\probis asbest eindcontrole 2016.exe")
                        ElseIf lsFile.ToLower = "pocket lrs tablet" Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\ProBIS Inspection Tablet 2017.exe")
                        Else
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\LRS PPC.EXE")
                        End If
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini")
                        End If
                        frmHoofdmenu.StatusText(lsMessage & ": " & TEKST(2000) & " " & lsFile & " " & TEKST(2001), True, True)

#End Region
#Region "[ReceivedUPD]"
                    ElseIf i.StartsWith("[ReceivedUPD]") Then
                        ToLog("Verwerk [ReceivedUPD]")
                        ' Same parsing as [ReceivedEXE], with a 13-character tag. Removes the two
                        ' updater executables and Update.ini when present, without a status line.
                        Dim lsMessage As String = i.Substring(13)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)
                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        ReDim Preserve lsRest(4)
                        Dim lsType As String = lsRest(1).ToString
                        Dim lsFile As String = lsRest(2).ToString
                        lsMessage = lsRest(0).ToString
                        If Not LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & lsType & "\") Then
                            ToLog("Map buiten gsDirDataSend: " & lsMessage & "\" & lsType)
                            Continue For
                        End If
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\RALVORIA Updater.exe") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\RALVORIA Updater.exe")
                        End If
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\RALVORIA UpdaterDT.exe") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\RALVORIA UpdaterDT.exe")
                        End If
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini")
                        End If
#End Region
#Region "[ReceivedLauncher]"
                    ElseIf i.StartsWith("[ReceivedLauncher]") Then
                        ToLog("Verwerk [ReceivedLauncher]")
                        ' 18 is the length of "[ReceivedLauncher]". Removes the launcher
                        ' executable and Update.ini.
                        Dim lsMessage As String = i.Substring(18)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)
                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        ReDim Preserve lsRest(4)
                        Dim lsType As String = lsRest(1).ToString
                        Dim lsFile As String = lsRest(2).ToString
                        lsMessage = lsRest(0).ToString
                        If Not LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & lsType & "\") Then
                            ToLog("Map buiten gsDirDataSend: " & lsMessage & "\" & lsType)
                            Continue For
                        End If
                        File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\Pocket LRS.exe")
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini")
                        End If
#End Region
#Region "[ReceivedCONFIG]"
                    ElseIf i.StartsWith("[ReceivedCONFIG]") Then
                        ToLog("Verwerk [ReceivedCONFIG]")
                        ' 16 is the length of "[ReceivedCONFIG]". Removes CONFIG.ZIP and
                        ' Update.ini, then reports.
                        Dim lsMessage As String = i.Substring(16)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)
                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        ReDim Preserve lsRest(4)
                        Dim lsType As String = lsRest(1).ToString
                        lsMessage = lsRest(0).ToString
                        If Not LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & lsType & "\") Then
                            ToLog("Map buiten gsDirDataSend: " & lsMessage & "\" & lsType)
                            Continue For
                        End If
                        File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\CONFIG.ZIP")
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini")
                        End If
                        frmHoofdmenu.StatusText(lsMessage & ": " & TEKST(2002), True, True)
#End Region
#Region "[ReceivedPROGRAM]"
                    ElseIf i.StartsWith("[ReceivedPROGRAM]") Then
                        ToLog("Verwerk [ReceivedPROGRAM]")
                        ' 17 is the length of "[ReceivedPROGRAM]". Removes PROGRAM.ZIP and
                        ' Update.ini, and for three types also the program files listed below,
                        ' most of which are among the names that make [SendFilesType] build a
                        ' package.
                        Dim lsMessage As String = i.Substring(17)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)
                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        ReDim Preserve lsRest(4)
                        Dim lsType As String = lsRest(1).ToString
                        lsMessage = lsRest(0).ToString
                        If Not LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & lsType & "\") Then
                            ToLog("Map buiten gsDirDataSend: " & lsMessage & "\" & lsType)
                            Continue For
                        End If
                        File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\PROGRAM.ZIP")
                        If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\Update.ini")
                        End If
                        ' The type is compared in lower case against "asbestce",
                        ' "asbesteindcontrole" and "pocketlrs"; other types keep those files.
                        If lsType.ToLower = "asbestce" Or lsType.ToLower = "ASBESTEINDCONTROLE".ToLower Or lsType.ToLower = "pocketlrs" Then
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Rapportage 2014.exe") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Rapportage 2014.exe")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Asbestrp.exe") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Asbestrp.exe")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_AlgemeneModules.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_AlgemeneModules.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_LaboratoriumCommunicatie.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_LaboratoriumCommunicatie.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "GCSCAM.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "GCSCAM.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_LaboratoriumCommunicatieDetect.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_LaboratoriumCommunicatieDetect.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Rapportage 2014.exe.config") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Rapportage 2014.exe.config")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest 2014.exe.config") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest 2014.exe.config")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA Graphics Marker.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA Graphics Marker.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "MarkerStarter.exe") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "MarkerStarter.exe")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "AxInterop.LogicNPLicensing.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "AxInterop.LogicNPLicensing.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA.Applications.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA.Applications.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Interop.LogicNPLicensing.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Interop.LogicNPLicensing.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_LAVS.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA_LAVS.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA.APEX.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA.APEX.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA.General.dll") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "RALVORIA.General.dll")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "ASBESTOF.CRY") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "ASBESTOF.CRY")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "PROBEC.CRY") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "PROBEC.CRY")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Eindcontrole 2016.exe") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Eindcontrole 2016.exe")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Eindcontrole 2016.exe.config") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "Probis Asbest Eindcontrole 2016.exe.config")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "2020-I-Icon.ico") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "2020-I-Icon.ico")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "2020-W-Icon.ico") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "2020-W-Icon.ico")
                            If File.Exists(gsDirDataSend & lsMessage & "\" & lsType & "\" & "2020-R-Icon.ico") Then File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\" & "2020-R-Icon.ico")
                        End If
                        frmHoofdmenu.StatusText(lsMessage & ": Updates voor Program folder ontvangen", True, True)
#End Region
#Region "[ReceivedDATABASE]"
                    ElseIf i.StartsWith("[ReceivedDATABASE]") Then
                        ToLog("Verwerk [ReceivedDATABASE]")
                        ' 18 is the length of "[ReceivedDATABASE]". Only DATABASE.ZIP is removed;
                        ' Update.ini is left.
                        Dim lsMessage As String = i.Substring(18)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)
                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        ReDim Preserve lsRest(4)
                        Dim lsType As String = lsRest(1).ToString
                        lsMessage = lsRest(0).ToString
                        If Not LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & lsType & "\") Then
                            ToLog("Map buiten gsDirDataSend: " & lsMessage & "\" & lsType)
                            Continue For
                        End If
                        File.Delete(gsDirDataSend & lsMessage & "\" & lsType & "\DATABASE.ZIP")
                        frmHoofdmenu.StatusText(lsMessage & ": " & TEKST(2002), True, True)
#End Region
#Region "[Received]"
                    ElseIf i.StartsWith("[Received]") Then
                        ' The payload is "inspector|path|softwaretype|id|error", ended by CRLF. If
                        ' no CRLF follows the 10-character tag, the whole element is held in
                        ' gsRestandmessageReceived and finished on the next read.
                        ToLog("Verwerk [Received] " & i)


                        If InStr(i.Substring(10), vbCrLf) = 0 Then
                            gsRestandmessageReceived = i.ToString
                        Else
                            Dim lsInspecteur As String = i.Substring(10)
                            ToLog("     > msg=" & lsInspecteur)
                            lsInspecteur = lsInspecteur.Substring(0, InStr(lsInspecteur, vbCrLf) - 1)
                            ToLog("     > lsInspecteur=" & lsInspecteur)
                            Dim lsRest() As String = Split(lsInspecteur, "|", , CompareMethod.Binary)
                            ' Six slots, so fields 3 and 4 can be indexed. Absent fields are
                            ' Nothing: the Try blocks below turn them into an empty lsID, because
                            ' ToString on Nothing throws, and into a Nothing lsError that never
                            ' equals "ERRORCONVERSION".
                            ReDim Preserve lsRest(5)
                            lsInspecteur = lsRest(0).ToString
                            ToLog("     > lsInspecteur=" & lsInspecteur)
                            ' Formaat lsFile: <datamap>\Verzenden\<inspecteur>\<projectmap>
                            Dim lsFile As String = lsRest(1).ToString
                            ' Keeps the part after the last backslash, so only the last path
                            ' segment is used.
                            lsFile = Mid(lsFile, InStrRev(lsFile, "\", , CompareMethod.Binary) + 1)

                            ' The Like pattern tests for any of / \ : * ? " < >. When one is
                            ' present, each character of the pattern string is removed from the
                            ' name, including the pattern's own '*', '[' and ']'. For example,
                            ' "p1:a?.asb" becomes "p1a.asb".
                            If lsFile Like "*[/\:*?" & Chr(34) & "<>]*" Then
                                ToLog("     > AANDACHT ERROR = er is een bijzonder karakter aanwezig in de bestandnaam op een onverwacht moment! Wordt nu verwijderd")
                                Dim lsText As String = "*[/\:*?" & Chr(34) & "<>]*"
                                Dim liX As Integer
                                For liX = 1 To Len(lsText)
                                    Dim lsSearch As String = Mid(lsText, liX, 1)
                                    lsFile = Replace(lsFile, lsSearch, "", 1, -1, CompareMethod.Binary)
                                Next
                            End If
                            If InStr(lsFile, vbTab) > 0 Then
                                ToLog("     > AANDACHT ERROR = er is TAB aanwezig in de bestandnaam op een onverwacht moment! Wordt nu verwijderd")
                                lsFile = Replace(lsFile, vbTab, "", 1, -1, CompareMethod.Binary)
                            End If
                            If InStr(lsFile, vbCrLf) > 0 Then
                                ToLog("     > AANDACHT ERROR = er is CRLF aanwezig in de bestandnaam op een onverwacht moment! Wordt nu verwijderd")
                                lsFile = Replace(lsFile, vbCrLf, "", 1, -1, CompareMethod.Binary)
                            End If
                            ToLog("     > lsFile=" & lsFile)
                            Dim lsSoftwaretype As String = lsRest(2).ToString
                            ToLog("     > lsSoftwaretype=" & lsSoftwaretype)
                            Dim lsError As String = ""
                            Try
                                lsError = lsRest(4)
                            Catch ex As Exception

                            End Try
                            Dim lsID As String = ""
                            Try
                                lsID = lsRest(3).ToString
                            Catch ex As Exception

                            End Try
                            ' DeleteProject.del confirmations get no status line but still go to
                            ' VerwerkVerzonden. An id of "BON" adds an extra status line.
                            If lsFile.ToLower <> "DeleteProject.del".ToLower Then
                                ToLog("     > lsRest(3)=" & lsID)
                                If lsID = "BON" Then
                                    frmHoofdmenu.StatusText(lsInspecteur & ": " & TEKST(1815) & " " & lsFile, True, True)
                                End If
                                frmHoofdmenu.StatusText(lsInspecteur & ": " & TEKST(125) & " " & lsFile, True, True)
                                If lsError = "ERRORCONVERSION" Then
                                    frmHoofdmenu.StatusText("Project '" & lsFile & "' kan niet correct geconverteerd worden", True, True)
                                End If
                            End If
                            ToLog("     > call Verwerkverzonen")
                            frmHoofdmenu.VerwerkVerzonden(lsInspecteur, lsFile, lsSoftwaretype, lsID, lsError, PackageName)
                        End If
                        ToLog("Afgerond verwerken [Received]")
#End Region
#Region "[Deleted]"
                    ElseIf i.StartsWith("[Deleted]") Then
                        ' 9 is the length of "[Deleted]", and the payload is
                        ' "nickname|path|softwaretype". There is no resize here, so fewer than
                        ' three fields throws and ends the session. The marker DeleteProject.del
                        ' is removed from the folder of this connection's Type.
                        Dim lsMessage As String = i.Substring(9)
                        lsMessage = lsMessage.Substring(0, InStr(lsMessage, vbCrLf) - 1)
                        Dim lsRest() As String = Split(lsMessage, "|", , CompareMethod.Binary)
                        lsMessage = lsRest(0).ToString
                        Dim lsFile As String = lsRest(1).ToString
                        lsFile = Mid(lsFile, InStrRev(lsFile, "\", , CompareMethod.Binary) + 1)
                        Dim lsSoftwaretype As String = lsRest(2).ToString
                        frmHoofdmenu.StatusText(lsMessage & ": " & TEKST(1756) & " " & lsFile, True, True)
                        If LigtBinnenMap(gsDirDataSend, gsDirDataSend & lsMessage & "\" & [Type] & "\") Then
                            File.Delete(gsDirDataSend & lsMessage & "\" & [Type] & "\DeleteProject.del")
                        End If
#End Region
#Region "[EndReceive]"
                    ElseIf i.StartsWith("[EndReceive]") Then
                        ToLog("Verwerk [EndReceived]")
                        ' 12 is the length of "[EndReceive]". The failure text is chosen when the
                        ' payload starts with "ERROR!" or when gbVerbindingsfout is pending; the
                        ' 6-character "ERROR!" prefix is stripped before display. Otherwise the
                        ' success text is shown.
                        Dim msg As String = i.Substring(12)
                        msg = msg.Substring(0, InStr(msg, vbCrLf) - 1)
                        ToLog("msg=" & msg)
                        Dim lbFound As Boolean = False
                        Dim lbError As Boolean = False
                        If msg.StartsWith("ERROR!") Or gbVerbindingsfout = True Then
                            lbError = True
                            If msg.StartsWith("ERROR!") Then msg = msg.Substring(6)
                            frmHoofdmenu.StatusText(msg & ": " & TEKST(1858), True, True)
                        Else
                            frmHoofdmenu.StatusText(msg & ": " & TEKST(1859), True, True)
                        End If
#End Region
#Region "[PushFile]"
                    ElseIf i.StartsWith("[PushFile]") Then
                        ' The payload is "name|size|user". For example,
                        ' "[PushFile]b.zip|2048|insp1\r\n" gives name "b.zip", size "2048" and
                        ' user "insp1" once the CRLF is removed. Only "barcode.txt", or a .zip
                        ' that stays inside gsDirDataReceived, gets a target path; any other name
                        ' leaves the target empty.
                        Dim FileTosend As String = i.Substring(10)
                        Dim lsFileName As String = FileTosend.Substring(0, InStr(FileTosend, "|", CompareMethod.Binary) - 1)
                        FileTosend = FileTosend.Substring(InStr(FileTosend, "|", CompareMethod.Binary))
                        Dim lsFileSize As String = FileTosend.Substring(0, InStr(FileTosend, "|", CompareMethod.Binary) - 1)
                        Dim lsUsername As String = FileTosend.Substring(InStr(FileTosend, "|", CompareMethod.Binary))
                        lsFileSize = lsFileSize.Replace(vbCrLf, "")
                        lsUsername = lsUsername.Replace(vbCrLf, "")

                        Dim lsFileNameFullName As String = ""
                        If lsFileName = "barcode.txt" Then
                            lsFileNameFullName = gsDirDataReceived & lsFileName
                        ElseIf lsFileName.EndsWith(".zip") AndAlso LigtBinnenMap(gsDirDataReceived, gsDirDataReceived & lsFileName) Then
                            lsFileNameFullName = gsDirDataReceived & lsFileName
                        End If
                        ' [FTPstart] tells the device to connect for the upload. FtpReceive then
                        ' blocks this callback until the transfer and all unpacking finish,
                        ' because the next BeginRead is issued only after the command loop. No
                        ' other command from this connection is read in the meantime, which is why
                        ' the long steps send [Alive].
                        SendMessage("[FTPstart]" & lsFileName)
                        ToLog("ReceiveMessage vervolg na [FTPstart]")
#Region "Zoek PPC op Username"
                        Dim myClientPPC As System.Collections.DictionaryEntry
                        Dim lbMatch As Boolean = False
                        ' The port comes from the entry whose nickname equals the user field,
                        ' which may belong to another connection than this one.
                        For Each myClientPPC In PPCClients
                            If CType(myClientPPC.Value, PPC_Client).NickName.ToUpper.Trim = lsUsername.ToUpper.Trim Then
                                lbMatch = True
                                Exit For
                            End If
                        Next
#End Region
                        FtpReceive(lsFileNameFullName, lsFileSize, CType(myClientPPC.Value, PPC_Client).FTPPoort)
                        lbDone = True
                        ToLog("ReceiveMessage vervolg na FTPReceive")
#End Region
#Region "[Type]"
                    ElseIf i.StartsWith("[Type]") Then
                        ' Everything after the 6-character tag becomes Type. Later [SendFilesType]
                        ' and [Deleted] commands use it to pick the folder.
                        [Type] = i.Substring(6)
#End Region
#Region "[SendFilesType]"
                    ElseIf i.StartsWith("[SendFilesType]") Then
                        Dim gsFiles() As String
                        ' The payload is "nickname|item" with all CRLFs removed. For example,
                        ' "[SendFilesType]insp1|ASB\r\n" gives message2 "insp1" and lsVoorwerp
                        ' "ASB", and files come from gsDirDataSend\insp1\<Type>\. A folder outside
                        ' gsDirDataSend gets a [NODATA] reply.
                        Dim message2 As String = i.Substring(15)
                        message2 = Replace(message2, vbCrLf, "", 1, -1, CompareMethod.Binary)
                        Dim lsVoorwerp As String = Mid(message2, InStr(message2, "|", CompareMethod.Binary) + 1)
                        message2 = Mid(message2, 1, InStr(message2, "|", CompareMethod.Binary) - 1)
                        Dim lsDirectory As String = gsDirDataSend & message2 & "\" & [Type] & "\"
                        If Not LigtBinnenMap(gsDirDataSend, lsDirectory) Then
                            ToLog("Map buiten gsDirDataSend: " & message2 & "\" & [Type])
                            SendMessage("[NODATA]")
                            Continue For
                        End If
                        If Not Directory.Exists(lsDirectory) Then
                            Directory.CreateDirectory(lsDirectory)
                        End If
                        Dim di As New DirectoryInfo(lsDirectory)
                        Dim fiArr As FileInfo() = di.GetFiles()
                        ' A file name containing character code 160 is rewritten by copy and
                        ' delete, with a plain space in each of those positions, so only the
                        ' rewritten name is packaged.
                        For Each fri As FileInfo In fiArr
                            Dim lbBijzondereTeken As Boolean = False
                            For liX As Integer = 0 To fri.Name.Length - 1
                                'Richtlijnen Microsoft
                                If Asc(fri.Name.Substring(liX, 1)) = 160 Then
                                    lbBijzondereTeken = True
                                    ToLog("ReceiveMessage bijzondere karakter 160 aanwezig! " & fri.Name)
                                End If
                            Next
                            If lbBijzondereTeken Then
                                Dim lsNewName As String = ""
                                For liX As Integer = 0 To fri.Name.Length - 1
                                    If Asc(fri.Name.Substring(liX, 1)) = 160 Then
                                        lbBijzondereTeken = True
                                        lsNewName &= " "
                                    Else
                                        lsNewName &= fri.Name.Substring(liX, 1)
                                    End If
                                Next
                                ToLog("ReceiveMessage nieuwe naam zonder karakter 160 aanwezig! " & lsNewName)
                                File.Copy(fri.FullName, fri.DirectoryName & "\" & lsNewName)
                                File.Delete(fri.FullName)
                            End If
                        Next

                        ' Removes earlier Package_*.zip and Package.zip files and returns the name
                        ' to create; see BepaalPackageNaam.
                        Dim lsPackageName As String = BepaalPackageNaam(lsDirectory, "Package")
                        ' For "APEXProjects_A" and "APEXProjects_B", only APEX_O_ files with the
                        ' type's extension count, and the package name is decided in the later
                        ' branch.
                        If lsVoorwerp.ToUpper = "APEXProjects_A".ToUpper Then
                            lsPackageName = ""
                            gsFiles = Directory.GetFiles(lsDirectory, "APEX_O_*." & GetFileType(lsVoorwerp))

                        ElseIf lsVoorwerp.ToUpper = "APEXProjects_B".ToUpper Then
                            lsPackageName = ""
                            gsFiles = Directory.GetFiles(lsDirectory, "APEX_O_*." & GetFileType(lsVoorwerp))

                        Else
                            ' For the "ECB" file type, every *_APEX.XML without a sibling .ECB
                            ' gets one generated from it before the file list is taken.
                            If GetFileType(lsVoorwerp) = "ECB" Then
                                Dim lsAPEXExtraXMLFiles() As String = Directory.GetFiles(lsDirectory, "*_APEX.XML")
                                If lsAPEXExtraXMLFiles.Length > 0 Then
                                    For liFiles As Integer = 0 To lsAPEXExtraXMLFiles.Length - 1 ' APEX XML bestand aanwezig in de locatie
                                        Dim lsECBfilename As String = lsAPEXExtraXMLFiles(liFiles)

                                        ' Length - 9 strips "_APEX.XML", which is 9 characters.
                                        ' For example, "D:\s\P1_APEX.XML" becomes "D:\s\P1.ECB".
                                        lsECBfilename = lsECBfilename.Substring(0, lsECBfilename.Length - 9) & ".ECB"
                                        If Not File.Exists(lsECBfilename) Then ' Maak een nieuw ECB bestand met _APEX.XML gegevens
                                            Dim fileNr As Integer = FreeFile()
                                            Try
                                                FileOpen(fileNr, lsECBfilename, OpenMode.Output, OpenAccess.Write)
                                                Dim ds As New DataSet
                                                Dim oFile As New FileStream(lsAPEXExtraXMLFiles(liFiles), FileMode.Open)
                                                Try
                                                    Dim dt As DataTable
                                                    For Each dt In ds.Tables
                                                        dt.BeginLoadData()
                                                    Next dt
                                                    Dim xmlR As New XmlTextReader(oFile)
                                                    ' With no resolver set, ReadXml does not fetch
                                                    ' external DTDs or entities referenced by the XML.
                                                    xmlR.XmlResolver = Nothing
                                                    ds.ReadXml(xmlR)
                                                    xmlR.Close()
                                                    oFile.Close()
                                                    For Each dt In ds.Tables
                                                        dt.EndLoadData()
                                                    Next dt
                                                    Dim dtT As DataTable
                                                    Try
                                                        ' The name indexer returns Nothing for a missing
                                                        ' table, hence the IsNothing checks below.
                                                        dtT = ds.Tables("Photo")
                                                    Catch ex As Exception

                                                    End Try
                                                    If Not IsNothing(dtT) Then
                                                        If dtT.Rows.Count > 0 Then
                                                            For li As Integer = 1 To dtT.Rows.Count
                                                                Dim ECBline As String = ""
                                                                Dim drT = dtT.Rows(li - 1)
                                                                Try
                                                                    ' The empty slots place the file name in the third
                                                                    ' field of a 10 line, the fifth of an 11 line and
                                                                    ' the fourth of a 12 line. These are the field
                                                                    ' numbers FtpReceive passes to GetField for those
                                                                    ' prefixes. For example, a row with FileName
                                                                    ' "f1.jpg" writes "10||f1.jpg".
                                                                    ECBline = "10||" ' Fotomap
                                                                    ECBline = ECBline & drT("FileName").ToString ' directory File
                                                                Catch ex As Exception

                                                                End Try
                                                                If ECBline <> "" Then
                                                                    PrintLine(fileNr, ECBline)
                                                                End If
                                                            Next
                                                        End If
                                                    End If

                                                    dtT = Nothing
                                                    Try
                                                        dtT = ds.Tables("DeskResearchSource")
                                                    Catch ex As Exception

                                                    End Try
                                                    If Not IsNothing(dtT) Then
                                                        If dtT.Rows.Count > 0 Then
                                                            For li As Integer = 1 To dtT.Rows.Count
                                                                Dim ECBline As String = ""
                                                                Dim drT = dtT.Rows(li - 1)
                                                                Try
                                                                    ' Rows whose Document is Nothing or empty are
                                                                    ' skipped. Any failure while reading a row leaves
                                                                    ' ECBline empty, so nothing is written for it.
                                                                    If Not IsNothing(drT("Document")) Then
                                                                        If drT("Document").ToString() <> "" Then
                                                                            ECBline = "11||||" ' Lit
                                                                            ECBline = ECBline & drT("Document").ToString ' directory File
                                                                        End If

                                                                    End If

                                                                Catch ex As Exception

                                                                End Try
                                                                If ECBline <> "" Then
                                                                    PrintLine(fileNr, ECBline)
                                                                End If
                                                            Next
                                                        End If
                                                    End If

                                                    dtT = Nothing
                                                    Try
                                                        dtT = ds.Tables("NotesAndAppointments")
                                                    Catch ex As Exception

                                                    End Try
                                                    If Not IsNothing(dtT) Then
                                                        If dtT.Rows.Count > 0 Then
                                                            For li As Integer = 1 To dtT.Rows.Count
                                                                Dim ECBline As String = ""
                                                                Dim drT = dtT.Rows(li - 1)
                                                                Try
                                                                    If Not IsNothing(drT("Document")) Then
                                                                        If drT("Document").ToString() <> "" Then
                                                                            ECBline = "12|||" ' Communicatiemap
                                                                            ECBline = ECBline & drT("Document").ToString ' directory File
                                                                        End If

                                                                    End If

                                                                Catch ex As Exception

                                                                End Try
                                                                If ECBline <> "" Then
                                                                    PrintLine(fileNr, ECBline)
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                Catch ex As Exception

                                                End Try
                                                ' Also reached after a failed read, because the
                                                ' inner catch swallows the error, so the generated
                                                ' file is closed possibly with fewer lines.
                                                FileClose(fileNr)
                                            Catch ex As Exception

                                            End Try
                                        End If
                                    Next
                                End If

                            End If


                            ' Takes all files with the extension GetFileType gives for the item.
                            gsFiles = Directory.GetFiles(lsDirectory, "*." & GetFileType(lsVoorwerp))
                        End If
                        ' [NODATA] is sent only when there are no matching files, no .OPD file and
                        ' none of the listed update or program files. Otherwise a package is built
                        ' and pushed.
                        If (gsFiles.Length = 0 And
                Not File.Exists(lsDirectory & "RALVORIA Updater.exe") And
                Not File.Exists(lsDirectory & "Pocket LRS.EXE") And
                Not File.Exists(lsDirectory & "LRS PPC.EXE") And
                Not File.Exists(lsDirectory & "CONFIG.ZIP") And
                Not File.Exists(lsDirectory & "Database.ZIP") And
                Not File.Exists(lsDirectory & "Probis Asbest 2014.exe") And
                Not File.Exists(lsDirectory & "Probis Asbest Rapportage 2014.exe") And
                Not File.Exists(lsDirectory & "Asbestrp.exe") And
                Not File.Exists(lsDirectory & "RALVORIA_AlgemeneModules.dll") And
                Not File.Exists(lsDirectory & "RALVORIA_LaboratoriumCommunicatie.dll") And
                Not File.Exists(lsDirectory & "RALVORIA_LaboratoriumCommunicatieDetect.dll") And
                Not File.Exists(lsDirectory & "Probis Asbest Rapportage 2014.exe.config") And
                Not File.Exists(lsDirectory & "Probis Asbest 2014.exe.config") And
                Not File.Exists(lsDirectory & "RALVORIA Graphics Marker.dll") And
                Not File.Exists(lsDirectory & "MarkerStarter.exe") And
                Not File.Exists(lsDirectory & "RALVORIA_LAVS.dll") And
                Not File.Exists(lsDirectory & "ASBESTOF.CRY") And
                Not File.Exists(lsDirectory & "RALVORIA.APEX.dll") And
                Not File.Exists(lsDirectory & "RALVORIA.General.dll") And
                Not File.Exists(lsDirectory & "AxInterop.LogicNPLicensing.dll") And
                Not File.Exists(lsDirectory & "RALVORIA.Applications.dll") And
                Not File.Exists(lsDirectory & "Interop.LogicNPLicensing.dll") And
                Not File.Exists(lsDirectory & "GCSCAM.dll") And
                Not File.Exists(lsDirectory & "RALVORIA UpdaterDT.exe") And
                Not File.Exists(lsDirectory & "PROGRAM.ZIP") And
                Not File.Exists(lsDirectory & "DeleteProject.del") And
                Not File.Exists(lsDirectory & "ProBIS Inspection Tablet 2017.exe") And
                Not File.Exists(lsDirectory & "PROBEC.CRY") And
                Not File.Exists(lsDirectory & "Probis Asbest Eindcontrole 2016.exe") And
                Not File.Exists(lsDirectory & "Probis Asbest Eindcontrole 2016.exe.config") And
                Directory.GetFiles(lsDirectory, "*.OPD").Length = 0) Then
                            SendMessage("[NODATA]")
                        Else
                            ' Reset so that later [Received] reports only carry a package name set
                            ' by this reply.
                            PackageName = ""
                            If lsVoorwerp.ToUpper = "APEXProjects_A".ToUpper Or lsVoorwerp.ToUpper = "APEXProjects_B".ToUpper Then
                                ' Dim with upper bound -1 gives an empty array, which ReDim
                                ' Preserve grows one slot at a time. For each APEX_O_ file, every
                                ' file in the subfolder named after it (with its four-character
                                ' extension removed) is added as "SUB|<name after the 7-character
                                ' APEX_O_ prefix>|<full path>", followed by the file itself. For
                                ' example, "APEX_O_42.xml" with "...\APEX_O_42\a.jpg" yields
                                ' "SUB|42|...\APEX_O_42\a.jpg" and then "...\APEX_O_42.xml".
                                Dim liTeller As Integer = -1
                                Dim lsSubfiles(liTeller) As String
                                Dim lsSubDir As String = lsDirectory
                                Dim lsSubFile = gsFiles(0)
                                For liX1 As Integer = 0 To gsFiles.Length - 1
                                    lsSubFile = ""
                                    lsSubDir = ""
                                    Try
                                        lsSubFile = gsFiles(liX1)
                                        lsSubFile = lsSubFile.Substring(lsSubFile.LastIndexOf("\") + 1)
                                        lsSubFile = lsSubFile.Substring(0, lsSubFile.Length - 4)
                                        lsSubDir = lsDirectory & lsSubFile & "\"
                                    Catch ex As Exception

                                    End Try
                                    If lsSubFile = "" Then
                                    Else
                                        If Directory.Exists(lsSubDir) Then
                                            Dim lsSubDirFiles() As String = Directory.GetFiles(lsSubDir)
                                            If Not IsNothing(lsSubDirFiles) Then
                                                If lsSubDirFiles.Length > 0 Then
                                                    For liX2 As Integer = 0 To lsSubDirFiles.Length - 1
                                                        liTeller = liTeller + 1
                                                        ReDim Preserve lsSubfiles(liTeller)
                                                        lsSubfiles(liTeller) = "SUB|" & lsSubFile.Substring(7) & "|" & lsSubDirFiles(liX2)
                                                    Next
                                                End If
                                            End If
                                        End If
                                        liTeller = liTeller + 1
                                        ReDim Preserve lsSubfiles(liTeller)
                                        lsSubfiles(liTeller) = gsFiles(liX1)
                                    End If
                                Next

                                If lsPackageName = "" Then
                                    lsPackageName = BepaalPackageNaam(lsDirectory, "Package_APEX_O_" & lsSubFile)
                                End If

                                ' The project package is given this fixed name, which is also
                                ' stored in PackageName.
                                lsPackageName = "Package_APEX_O_Data.zip"
                                PackageName = lsPackageName
                                ' Create the ZIP file
                                Zip(lsDirectory & lsPackageName, lsSubfiles)
                                Dim lsFullNameZIP As String = lsDirectory & lsPackageName
                                ' Bepaal Username welke de FTP verzoek heeft gevraagd
                                Dim lbMatchFtp As Boolean = False
                                Dim myClientPPCFtp As System.Collections.DictionaryEntry
                                ' The push goes to the connection whose nickname equals the one in
                                ' the request. When none matches, Exit Sub leaves ReceiveMessage
                                ' without re-arming the read.
                                For Each myClientPPCFtp In PPCClients
                                    If CType(myClientPPCFtp.Value, PPC_Client).NickName.ToUpper.Trim = message2.ToUpper.Trim Then
                                        lbMatchFtp = True
                                        Exit For
                                    End If
                                Next
                                If Not lbMatchFtp Then Exit Sub
                                ' Cleared before the push, so the check below only sees a failure
                                ' raised by this FtpSend.
                                gbVerbindingsfout = False
                                Dim myFileZip As New FileInfo(lsFullNameZIP)
                                ' The order matters: reset the done flag, announce name and byte
                                ' length with [PushFile] so the device connects, then let FtpSend
                                ' listen on that client's port and stream the zip.
                                CType(myClientPPCFtp.Value, PPC_Client).Done(False)

                                CType(myClientPPCFtp.Value, PPC_Client).SendMessage("[PushFile]" & myFileZip.Name & "|" & myFileZip.Length & vbCrLf)
                                CType(myClientPPCFtp.Value, PPC_Client).FtpSend(lsFullNameZIP, CType(myClientPPCFtp.Value, PPC_Client).FTPPoort)
                                ' A failed push ends this connection with the standard teardown.
                                If gbVerbindingsfout Then
                                    ReleasePort(IP)
                                    If PPCClients.Contains(IP) Then
                                        frmHoofdmenu.StatusText(TEKST(174) & " " & NickName, True, True)
                                        VerstuurVoorgang()
                                    End If

                                    PPCClients.Remove(IP)
                                    ReleaseIPAddress(IP)
                                    ResetColorsInspectors()
                                    Me.Close()

                                End If

                            Else
                                ' Directory.GetFiles is evaluated before Zip creates the package,
                                ' and Zip skips package.zip and package_* names, so the package is
                                ' never packed into itself.
                                Zip(lsDirectory & lsPackageName, Directory.GetFiles(lsDirectory))
                                ' Create the ZIP file
                                Dim lsFullNameZIP As String = lsDirectory & lsPackageName
                                ' Bepaal Username welke de FTP verzoek heeft gevraagd
                                Dim lbMatchFtp As Boolean = False
                                Dim myClientPPCFtp As System.Collections.DictionaryEntry
                                For Each myClientPPCFtp In PPCClients
                                    If CType(myClientPPCFtp.Value, PPC_Client).NickName.ToUpper.Trim = message2.ToUpper.Trim Then
                                        lbMatchFtp = True
                                        Exit For
                                    End If
                                Next
                                If Not lbMatchFtp Then Exit Sub
                                gbVerbindingsfout = False
                                Dim myFileZip As New FileInfo(lsFullNameZIP)
                                CType(myClientPPCFtp.Value, PPC_Client).Done(False)

                                CType(myClientPPCFtp.Value, PPC_Client).SendMessage("[PushFile]" & myFileZip.Name & "|" & myFileZip.Length & vbCrLf)
                                CType(myClientPPCFtp.Value, PPC_Client).FtpSend(lsFullNameZIP, CType(myClientPPCFtp.Value, PPC_Client).FTPPoort)
                                If gbVerbindingsfout Then
                                    ReleasePort(IP)
                                    If PPCClients.Contains(IP) Then
                                        frmHoofdmenu.StatusText(TEKST(174) & " " & NickName, True, True)
                                        VerstuurVoorgang()
                                    End If

                                    PPCClients.Remove(IP)
                                    ReleaseIPAddress(IP)
                                    ResetColorsInspectors()
                                    Me.Close()

                                End If
                            End If
                        End If


#End Region
#Region "[Ping]"
                    ElseIf i.StartsWith("[Ping]") Then
                        ' Replies with the dump file's name and this endpoint, then drops the
                        ' entry from PPCClients and the IP slot. The read is still re-armed after
                        ' the loop.
                        ToLog("verwerk [Ping]")
                        Dim loDumpfile As Object = gsDumpfile.Substring(gsDumpfile.LastIndexOf("\") + 1)
                        SendMessage("[Pinged]  " + loDumpfile + " | " + IP)
                        PPCClients.Remove(IP)
                        ReleaseIPAddress(IP)
                        ToLog("[Ping] close session")
#End Region
#Region "[Restart]"
                    ElseIf i.StartsWith("[Restart]") AndAlso (Not lbAccept Or NickName <> "") Then
                        ' Only from the server pc itself or from an inspector that has logged on.
                        ToLog("verwerk [Restart]")
                        ' Only reached from the server machine or after a logon, as the guard
                        ' requires. After replying, Environment.Exit ends the whole process with
                        ' exit code 1.
                        SendMessage("[Restart] accepted  ")
                        PPCClients.Remove(IP)
                        ReleaseIPAddress(IP)
                        System.Environment.Exit(1)
                        ToLog("[Restart] close session")
#End Region
                    End If

                    ToLog("ReceiveMessage vervolg 2")
                Next
#End Region
#End Region

                ToLog("ReceiveMessage vervolg 3")

                ' Re-arms the read for the next chunk under the stream lock.
                SyncLock MyClient.GetStream
                    MyClient.GetStream().BeginRead(data, 0, MyClient.ReceiveBufferSize, AddressOf ReceiveMessage, Nothing)
                End SyncLock
                ToLog("ReceiveMessage vervolg 3a")

            Catch ex As Exception
                ' Any failure while handling a chunk ends the session. SetRestartToken is called
                ' only when the key was still registered.
                ToLog("Error in ReceiveMessage A: Ex=" & ex.Message)
                ReleasePort(IP)
                If PPCClients.Contains(IP) Then
                    frmHoofdmenu.StatusText(TEKST(174) & " " & NickName, True, True)
                    ToLog("Error in ReceiveMessage C: Ex=" & ex.Message)
                    VerstuurVoorgang()
                    SetRestartToken()
                End If
                PPCClients.Remove(IP)
                ReleaseIPAddress(IP)
                ResetColorsInspectors()
                Me.Close()
            End Try
        Catch ex As Exception
            ' Reached only when the teardown itself throws; nothing more is done.
            ToLog("Error in ReceiveMessage B: Ex=" & ex.Message)
        End Try
    End Sub
#End Region
#End Region


#Region "3.4) Bestandsverzendingen via FTP"

#Region "1) Zip file"

#Region "Zip"
    ''' <summary>
    ''' Builds a zip with SharpZipLib at the highest compression level, 9. Each source is read whole
    ''' into memory and written as one entry named by its path as passed, while "SUB|map|path" items
    ''' become entries named "SUB#map#path". Thumbs.db, package.zip and package_* names are skipped.
    ''' An [Alive] is sent every 50 seconds. Items with the SUB prefix are rewritten in the caller's
    ''' array.
    ''' </summary>
    Public Sub Zip(ByVal TargetFile As String, ByVal SourceFiles() As String)

        ' Create the ZIP output stream
        Dim ZIP As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(TargetFile))
        Dim readData() As Byte
        Dim iErr As Integer

        Dim nowStart As DateTime = Now
        ToLog("Start ZIP=" & nowStart.ToString)
        ZIP.SetLevel(9)

        Dim dtCheckAlive As DateTime = DateTime.Now
        ' Process the files
        Dim i As Integer
        For i = 0 To SourceFiles.Length - 1
            ' The lower-cased file name is used only for the skip test.
            Dim lsFile As String = Mid(SourceFiles(i), InStrRev(SourceFiles(i), "\", , CompareMethod.Binary) + 1).ToLower
            If lsFile <> "thumbs.db" And _
                lsFile <> "package.zip" And _
                Left(lsFile, 8) <> "package_" Then
                Dim lsMap As String = ""
                If SourceFiles(i).StartsWith("SUB|") Then
                    ' Takes fields 2 and 3 of "SUB|map|path" and replaces the array slot with the
                    ' plain path.
                    lsMap = GetField(SourceFiles(i), 2)
                    SourceFiles(i) = GetField(SourceFiles(i), 3)
                End If
                ToLog("ZIP=" & SourceFiles(i))
                iErr = 0
                Dim reader As System.IO.FileStream
                ' If OpenRead fails, control jumps to the label, which sets iErr to 1 and resumes
                ' at the next statement, On Error GoTo 0. The iErr test then skips the file.
                On Error GoTo PakkingisNietNormaalODAT
                reader = File.OpenRead(SourceFiles(i))
                On Error GoTo 0

                If iErr = 0 Then
                    ' Files of 2,147,483,647 bytes or more are left out, since the whole file goes
                    ' into one byte array. A zero-length file gets an empty array from ReDim to -1
                    ' and an entry with no data.
                    If reader.Length < 2147483647 Then
                        ReDim readData(reader.Length - 1)
                        reader.Read(readData, 0, readData.Length)
                        reader.Close()
                        If lsMap <> "" Then
                            ZIP.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("SUB#" & lsMap & "#" & SourceFiles(i)))
                        Else
                            ZIP.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(SourceFiles(i)))

                        End If
                        ZIP.Write(readData, 0, readData.Length)
                    End If
                End If
            End If
            ' Keeps the device waiting during long compressions by sending [Alive] at most every
            ' 50 seconds.
            If DateTime.Now.Subtract(dtCheckAlive).TotalSeconds > 50 Then
                SendMessage("[Alive]")
                dtCheckAlive = DateTime.Now
            End If

        Next

        ' Clean up
        ZIP.Finish()
        ZIP.Close()
        ToLog("Einde ZIP=" & Now.ToString)
        ' Stops normal completion from falling into the error label.
        Exit Sub

PakkingisNietNormaalODAT:
        iErr = 1
        Resume Next
    End Sub
#End Region

#End Region

#Region "2) Ftp file"

#Region "ReleasePort"
    ''' <summary>
    ''' Frees every pool slot held by this endpoint, so the next pooled logon can take it.
    ''' </summary>
    Public Sub ReleasePort(ByVal lsIP As String)
        If giNrPoorten > 0 Then
            For liX As Integer = 0 To giNrPoorten - 1
                If gsPoorten(liX).IP = lsIP Then
                    ToLog("ReleasePort=" & lsIP)
                    gsPoorten(liX).Used = "0"
                    gsPoorten(liX).IP = ""
                End If
            Next
        End If
    End Sub
#End Region

#Region "ReleaseIPAddress"
    ''' <summary>
    ''' Scans slots 1 to 50 of gsLastIP. Empty (Nothing) slots are first set to "" so ToString
    ''' works, and the slot holding this endpoint is cleared with its time set to -1.
    ''' </summary>
    Public Sub ReleaseIPAddress(ByVal lsIP As String)
        For liI As Integer = 1 To 50
            If IsNothing(gsLastIP(liI)) Then
                gsLastIP(liI) = ""
            End If
            If gsLastIP(liI).ToString = lsIP Then
                ToLog("ReleaseIPAddress " & lsIP)
                gsLastIP(liI) = ""
                glLastIPTime(liI) = -1
            End If
        Next
    End Sub
#End Region

#Region "Lokale functies"

#Region "FtpSend"
    ''' <summary>
    ''' Sends one file to the device over a fresh listener: bind gsMyIp on the given port, poll up
    ''' to 60 seconds for the device to connect, accept it, stream the file in chunks the size of
    ''' the socket buffer, pause one second, then close. Success clears gbVerbindingsfout and
    ''' records the names from gsOnthoudInspectienaam under this nickname in gsVerzendenAfhandelen.
    ''' A failure while streaming sets the flag, counts it, hides the progress window and jumps to
    ''' errExit. The port arrives as text and is converted to Integer for the listener.
    ''' </summary>
    Public Sub FtpSend(ByVal FullName As String, ByVal lsFTPPort As String)
        If gbErrorLog Then ToLog("Start FTPSEND=" & FullName & " " & lsFTPPort)
        If gbErrorLog Then ToLog("gsMyIp=" & gsMyIp & " " & lsFTPPort)
        Dim tcpListener As New System.Net.Sockets.TcpListener(IPAddress.Parse(gsMyIp), lsFTPPort)
        Dim networkStream As System.Net.Sockets.NetworkStream = Nothing
        Dim socket As System.Net.Sockets.TcpClient = Nothing
        If gbErrorLog Then ToLog("FtpSend trace A")
        Try
            tcpListener.Start()
            If gbErrorLog Then ToLog("FtpSend: A")
            Dim dtServerStart As DateTime = DateTime.Now
            ' Polls Pending in a tight loop with no sleep; the elapsed time ends the wait after 60
            ' seconds.
            Do While Not (tcpListener.Pending) And DateTime.Now.Subtract(dtServerStart).TotalSeconds < 60

            Loop
            If gbErrorLog Then ToLog("FtpSend: B")
            If DateTime.Now.Subtract(dtServerStart).TotalSeconds >= 60 Then
                If gbErrorLog Then ToLog("FtpSend: Time out listener")
                GoTo errExit
            End If
            If gbErrorLog Then ToLog("FtpSend: C")
            socket = tcpListener.AcceptTcpClient
        Catch ex As Exception
            frmHoofdmenu.StatusText(NickName & ": " & TEKST(123), True, True)
            If gbErrorLog Then ToLog("Fout in FtpSend2=" & ex.Message)
            GoTo errExit
        End Try
        If gbErrorLog Then ToLog("FtpSend: Trace 0")
        Dim lsNowrite As String = ""
        Try
            Dim ByteBuffer As Integer = socket.ReceiveBufferSize
            networkStream = socket.GetStream
            ' A write blocked for 30000 ms throws and lands in the send-failure catch.
            networkStream.WriteTimeout = 30000
            If gbErrorLog Then ToLog("FtpSend: Trace 1")
            Dim dtTimeCheck As DateTime = DateTime.Now
            Do While Not networkStream.CanWrite Or Not networkStream.CanRead
                If DateTime.Now.Subtract(dtTimeCheck).Seconds >= 60 Then
                    GoTo errExit
                End If

            Loop
            If gbErrorLog Then ToLog("FtpSend: Trace 2")
            Dim reader As New FileStream(FullName, FileMode.Open, FileAccess.Read)
            If gbErrorLog Then ToLog("FtpSend: Trace 2a")
            ' VB array bounds are inclusive, so the buffer holds ByteBuffer + 1 bytes while each
            ' Read asks for ByteBuffer.
            Dim Buffer() As Byte = New [Byte](ByteBuffer) {}
            If gbErrorLog Then ToLog("FtpSend: Trace 2b")
            Dim bufSize As Integer = reader.Read(Buffer, 0, ByteBuffer)
            Dim totalBytes As Long = 0
            Do While bufSize > 0
                networkStream.Write(Buffer, 0, bufSize)
                networkStream.Flush()
                bufSize = reader.Read(Buffer, 0, ByteBuffer)
                totalBytes += ByteBuffer
            Loop
            If gbErrorLog Then ToLog("FtpSend: Trace 2d totalBytes=" & totalBytes.ToString)
            If gbErrorLog Then ToLog("FtpSend: Voltooid")
            Threading.Thread.Sleep(1000)
            If gbErrorLog Then ToLog("FtpSend: Sluiten")
            networkStream.Close()
            tcpListener.Stop()
            socket.Close()
            reader.Close()
            gbVerbindingsfout = False
        Catch ex As Exception
            frmHoofdmenu.StatusText(NickName & ": " & TEKST(124), True, True)
            If gbErrorLog Then ToLog("Fout in FtpSend1=" & ex.Message)
            giOnthoudVerbindingsFout = giOnthoudVerbindingsFout + 1
            ' gbVerbindingsfout is the flag the [SendFilesType] caller tests to decide on
            ' teardown.
            gbVerbindingsfout = True
            myVoortGang.Visible = False
            ' Invoke runs UpdateVoortgang on the UI thread with Visible False.
            frmHoofdmenu.Invoke(delUpdateVoortgang, myVoortGang)

            frmTcpVoortgang.Visible = False
            GoTo errExit
        End Try

        lsNowrite = ""
        ' Consumes gsOnthoudInspectienaam as a bar-separated list, one name per line. For "A|B|",
        ' the first pass writes "A" and leaves "B|"; the second writes "A", a newline and "B" and
        ' leaves "", and the loop exits. "A|B" ends the same way through the last branch. Text
        ' without any bar is copied, and the global keeps its value.
        If InStr(gsOnthoudInspectienaam, "|") > 0 Then
            Do While True
                If gsOnthoudInspectienaam = "" Or gsOnthoudInspectienaam = "|" Then
                    Exit Do
                ElseIf InStr(gsOnthoudInspectienaam, "|") > 0 Then
                    If lsNowrite <> "" Then
                        lsNowrite = lsNowrite & Environment.NewLine
                    End If
                    lsNowrite = lsNowrite & Left(gsOnthoudInspectienaam, InStr(gsOnthoudInspectienaam, "|") - 1)
                    gsOnthoudInspectienaam = Mid(gsOnthoudInspectienaam, InStr(gsOnthoudInspectienaam, "|") + 1)
                ElseIf gsOnthoudInspectienaam <> "" Then
                    If lsNowrite <> "" Then
                        lsNowrite = lsNowrite & Environment.NewLine
                    End If
                    lsNowrite = lsNowrite & gsOnthoudInspectienaam
                    gsOnthoudInspectienaam = ""
                End If
                If gsOnthoudInspectienaam = "" Or gsOnthoudInspectienaam = "|" Then
                    Exit Do
                End If
            Loop
        Else
            lsNowrite = lsNowrite & gsOnthoudInspectienaam
        End If

        ' Looks up the 1-based entry for this nickname. A missing entry is appended with ReDim
        ' Preserve; an existing one keeps its earlier text ahead of the new lines.
        Dim myIndex As Integer = -1
        If liNrVerzendenAfhandelen > 0 Then
            Dim li As Integer
            For li = 1 To liNrVerzendenAfhandelen
                If gsVerzendenAfhandelen(li).NickName = NickName Then
                    myIndex = li
                    Exit For
                End If
            Next
        End If

        If myIndex = -1 Then
            liNrVerzendenAfhandelen = liNrVerzendenAfhandelen + 1
            ReDim Preserve gsVerzendenAfhandelen(liNrVerzendenAfhandelen)
            myIndex = liNrVerzendenAfhandelen
        Else
            If gsVerzendenAfhandelen(myIndex).TekstTePlaatsen <> "" Then
                lsNowrite = gsVerzendenAfhandelen(myIndex).TekstTePlaatsen & Environment.NewLine & lsNowrite
            End If

        End If
        gsVerzendenAfhandelen(myIndex).NickName = NickName
        gsVerzendenAfhandelen(myIndex).Time = DateTime.Now
        gsVerzendenAfhandelen(myIndex).IP = ""
        gsVerzendenAfhandelen(myIndex).TekstTePlaatsen = lsNowrite
        ' Success returns here; errExit serves only the failure paths.
        Exit Sub

' Each close sits in its own Try because any of these objects may be Nothing or already closed,
' and one failure must not skip the rest.
errExit:
        If gbErrorLog Then ToLog("FtpSend: ExitSub")
        Try
            networkStream.Close()
        Catch ex As Exception

        End Try
        Try
            tcpListener.Stop()
        Catch ex As Exception

        End Try
        Try
            socket.Close()
        Catch ex As Exception

        End Try
        Try
            fs.Close()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "FtpSendPortCheckOpen"
    ''' <summary>
    ''' Starts a listener on the port, waits up to 10 seconds for a connection to be pending without
    ''' accepting it, and stops the listener either way. A failure to start, for example on a port
    ''' that is already bound, only shows a status line; no result is returned.
    ''' </summary>
    Public Sub FtpSendPortCheckOpen(ByVal lsFTPPort As String)
        Dim tcpListener As New System.Net.Sockets.TcpListener(IPAddress.Parse(gsMyIp), lsFTPPort)
        Dim networkStream As System.Net.Sockets.NetworkStream = Nothing
        Dim socket As System.Net.Sockets.TcpClient = Nothing
        Try
            tcpListener.Start()
            Dim dtServerStart As DateTime = DateTime.Now
            Do While Not (tcpListener.Pending) And DateTime.Now.Subtract(dtServerStart).TotalSeconds < 10

            Loop
            If DateTime.Now.Subtract(dtServerStart).TotalSeconds >= 10 Then
                GoTo errExit
            End If

        Catch ex As Exception
            frmHoofdmenu.StatusText(NickName & ": " & TEKST(123), True, True)
            If gbErrorLog Then ToLog("Fout in FtpSend2=" & ex.Message)
        End Try
errExit:
        Try
            networkStream.Close()
        Catch ex As Exception

        End Try
        Try
            tcpListener.Stop()
        Catch ex As Exception

        End Try
        Try
            socket.Close()
        Catch ex As Exception

        End Try
        Try
            fs.Close()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "FtpReceive"
    ''' <summary>
    ''' Receives one upload and processes it. It binds gsMyIp on the port, waits up to 60 seconds
    ''' for the device, accepts, then writes into fs until the byte count equals lsFileSize or 60
    ''' seconds pass without data. Split parts are then joined. A zip, direct or joined, is unpacked
    ''' into the nickname's folder, and every unpacked file is sorted by extension into result
    ''' folders with an archive copy and removal of the source. Connection and reception failures
    ''' call RemoveIpOnthoud and leave through errExit.
    ''' </summary>
    Public Sub FtpReceive(ByVal FullName As String, ByVal lsFileSize As Long, ByVal lsFTPPort As String)
        Dim programnaam As String = ""
        Dim tcpListener As New System.Net.Sockets.TcpListener(IPAddress.Parse(gsMyIp), lsFTPPort)
        Dim networkStream As System.Net.Sockets.NetworkStream = Nothing
        Dim socket As System.Net.Sockets.TcpClient = Nothing

        ToLog("FtpRecieve: start")
        Try
            tcpListener.Start()
            Dim dtServerStart As DateTime = DateTime.Now
            Do While Not tcpListener.Pending And _
                DateTime.Now.Subtract(dtServerStart).TotalSeconds < 60
            Loop
            ' No connection within 60 seconds: the IP is removed from the remembered list and
            ' nothing is written.
            If DateTime.Now.Subtract(dtServerStart).TotalSeconds >= 60 Then
                ToLog("FtpRecieve: Error starting listener")
                RemoveIpOnthoud(IP)
                GoTo errExit
            End If

            socket = tcpListener.AcceptTcpClient
        Catch ex As Exception
            frmHoofdmenu.StatusText(NickName & ": " & TEKST(123), True, True)
            ToLog("FtpRecieve: Kan geen verbinding maken 123")
            RemoveIpOnthoud(IP)
            GoTo errExit
        End Try
        ToLog("FtpRecieve: A")

        Try
            ' OpenFileStream is given the class field fs, which the loop writes and the cleanup
            ' closes.
            If OpenFileStream(fs, FullName, StreamMode.Write, Priority.NoTimeout) = False Then
                ToLog("FtpRecieve: Fout bij openen filestream")
                RemoveIpOnthoud(IP)
                GoTo errExit
            End If
            Dim totalBytes As Long = 0
            networkStream = socket.GetStream()
            ToLog("FtpRecieve: test")
            If networkStream.CanSeek Then
                If networkStream.Length = 0 Then
                    ToLog("FtpRecieve: nws.length = 0")
                    RemoveIpOnthoud(IP)
                    GoTo errExit
                End If
            End If

            If networkStream.CanRead = False Then
                ToLog("FtpRecieve: nws.CanRead=false")
                RemoveIpOnthoud(IP)
                GoTo errExit
            End If

            Dim dtTime As DateTime = DateTime.Now
            Dim liTime As Integer = 60 'seconden
            Dim dtKeepCheckAlive As DateTime = DateTime.Now
            Dim dtAlive As DateTime = DateTime.Now
            Do
                ' Polls DataAvailable. dtTime moves forward on every chunk, so the 60-second limit
                ' measures silence rather than total time, and a large file arriving steadily for
                ' minutes is not cut off.
                If networkStream.DataAvailable Then
                    dtTime = DateTime.Now
                    Dim bufSize As Integer = networkStream.Read(data, 0, socket.ReceiveBufferSize)
                    totalBytes += bufSize
                    fs.Write(data, 0, bufSize.ToString)
                End If

                ' Sends [Alive] on the command connection every 30 seconds during the upload.
                If DateTime.Now.Subtract(dtKeepCheckAlive).TotalSeconds > 30 Then
                    SendMessage("[Alive]")
                    dtKeepCheckAlive = DateTime.Now
                End If

            Loop While CInt(DateTime.Now.Subtract(dtTime).TotalSeconds) < liTime And totalBytes <> lsFileSize
            ToLog("FtpRecieve: totalBytes=" & totalBytes)
            ToLog("FtpRecieve: lsFileSize=" & lsFileSize)
            ' A size mismatch is only logged; processing continues unless the idle timeout also
            ' fired.
            If lsFileSize <> totalBytes Then
                ToLog("FtpRecieve: ERROR VERSCHIL IN FILESIZE")
            End If
            ' Timeout: a status line names the file, the IP is removed from the remembered list,
            ' and nothing is unpacked.
            If CInt(DateTime.Now.Subtract(dtTime).TotalSeconds) >= liTime Then
                Dim lsBestand As String = Mid(FullName, InStrRev(FullName, "\", , CompareMethod.Binary) + 1)
                frmHoofdmenu.StatusText(NickName & ": " & TEKST(187) & " " & lsBestand, True, True)
                ToLog("FtpRecieve: Ontvangst timed out voor " & lsBestand)
                RemoveIpOnthoud(IP)
                GoTo errExit
            End If

            networkStream.Close()
            tcpListener.Stop()
            socket.Close()
            fs.Close()
        Catch excep As Exception
            ToLog("FtpReceive: fout tijdens ontvangen " & excep.Message.ToString)
            Dim lsBestand As String = Mid(FullName, InStrRev(FullName, "\", , CompareMethod.Binary) + 1)
            frmHoofdmenu.StatusText(NickName & ": " & TEKST(188) & " " & lsBestand, True, True)
            RemoveIpOnthoud(IP)
            GoTo errExit
        End Try

#Region "Gesplitste bestanden samenvoegen"
        Dim lbVerwerkZip As Boolean = False
        ' Names containing "\SPLITFILE_" are parts of one larger file. The status line appears
        ' only while gbSplitFileActive is still False, and every part sets the flag.
        If InStr(FullName.ToString.ToUpper, "\SPLITFILE_") > 0 Then
            If Not gbSplitFileActive Then
                Dim lsSplitNaam As String = FullName.ToString.Trim
                lsSplitNaam = Mid(lsSplitNaam, InStr(lsSplitNaam, "_") + 1)
                lsSplitNaam = Mid(lsSplitNaam, InStr(lsSplitNaam, "_") + 1)
                frmHoofdmenu.StatusText(NickName & ": " & TEKST(176) & " " & Left(lsSplitNaam, Len(lsSplitNaam) - 4), True, True)
            End If
            gbSplitFileActive = True
            ' The part whose name contains "_END_" triggers the join. After skipping past the
            ' second underscore, the text up to the next underscore is the part count and the rest
            ' is the joined name. For example, "Splitfile_END_3_P1.zip", with no underscores
            ' earlier in the path, gives count 3 and name "P1.zip".
            If InStr(FullName.ToString.ToUpper, "_END_") > 0 Then
                Dim lsDoelNaam As String = FullName.ToString.Trim
                lsDoelNaam = Mid(lsDoelNaam, InStr(lsDoelNaam, "_") + 1)
                lsDoelNaam = Mid(lsDoelNaam, InStr(lsDoelNaam, "_") + 1)
                Dim liAantalDelen As Integer = CInt(Left(lsDoelNaam, InStr(lsDoelNaam, "_") - 1))
                lsDoelNaam = Mid(lsDoelNaam, InStr(lsDoelNaam, "_") + 1)
                ' Waits giSplitPauzeVoorSamenvoegen milliseconds before listing the parts.
                Thread.Sleep(giSplitPauzeVoorSamenvoegen)
                ' Parts are found in gsDirSendWerk by the pattern Splitfile_*_<name> and appended
                ' in the order GetFiles returns them; each is read whole into memory.
                Dim lsDelen As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(gsDirSendWerk, FileIO.SearchOption.SearchTopLevelOnly, "Splitfile_*_" & lsDoelNaam)
                ' When no parts are found, the flag stays set and the method returns without
                ' unpacking; the connection objects were already closed above.
                If lsDelen.Count = 0 Then
                    gbSplitFileActive = True
                    Exit Sub
                End If
                Dim fsSamen As New FileStream(gsDirSendWerk & lsDoelNaam, FileMode.Create, FileAccess.Write)
                For liDeel As Integer = 1 To lsDelen.Count
                    Dim fsDeel As New FileStream(lsDelen(liDeel - 1), FileMode.Open, FileAccess.Read)
                    Dim bDeel(fsDeel.Length - 1) As Byte
                    Dim liGelezen As Integer = fsDeel.Read(bDeel, 0, fsDeel.Length)
                    fsSamen.Write(bDeel, 0, liGelezen)
                    fsDeel.Close()
                Next
                fsSamen.Close()
                For Each lsDeel As String In lsDelen
                    File.Delete(lsDeel)
                Next
                ' The parts are deleted and the flag cleared. FullName now points at the joined
                ' file, which continues as a zip.
                gbSplitFileActive = False
                FullName = gsDirSendWerk & lsDoelNaam
                lbVerwerkZip = True
            End If
        ElseIf FullName.EndsWith(".zip") Then
            lbVerwerkZip = True
        End If
#End Region

#Region "Ontvangen zip verwerken"
        If lbVerwerkZip Then
            Dim lsNulByteFiles As String = "|"
            ' Unzip empties this folder before extracting, so leftovers from an earlier upload for
            ' the same nickname are gone. For APEXSentProjects the target is gsDirAPEXDataReceived
            ' plus the zip name without its extension.
            Dim lsUnzipMap As String = ProperPath(gsDirDataReceived & NickName)
            If APEXSent.ToUpper = "APEXSentProjects".ToUpper Then
                Dim lsApexNaam As String = FullName.Substring(FullName.LastIndexOf("\") + 1)
                lsApexNaam = lsApexNaam.Substring(0, lsApexNaam.LastIndexOf("."))
                lsUnzipMap = ProperPath(gsDirAPEXDataReceived & lsApexNaam)
            End If
            If Unzip(FullName, lsUnzipMap, False, lsNulByteFiles) Then
                Thread.Sleep(1000)
                ' [FtpOk] is sent after a successful unzip and before the contents are sorted.
                SendMessage("[FtpOk]")
                If APEXSent.ToUpper = "APEXSentProjects".ToUpper Then
                    ' APEXSentProjects packages are handed over whole and the zip is removed; no
                    ' per-file sorting takes place.
                    frmHoofdmenu.VerwerkOntvangen(NickName, FullName, "APEXSentProjects")
                    If File.Exists(FullName) Then File.Delete(FullName)
                Else
                    Dim lsProjectNaam As String = Replace(Path.GetFileName(FullName), ".zip", "")
                    ' Lists the unpacked files, folding any "\/" in a path to "\".
                    Dim lsOntvangen() As String = Array.ConvertAll(Directory.GetFiles(ProperPath(gsDirDataReceived & NickName)), Function(f) f.Replace("\/", "\"))
                    For Each lsBestand As String In lsOntvangen
                        ToLog("FtpReceive: " & lsBestand)
                        If lsBestand.ToUpper.EndsWith(".ZIP") Then
                            ' zip-bestanden overslaan
                        ElseIf lsBestand.ToUpper.EndsWith(".LDT") Or lsBestand.ToUpper.EndsWith(".LCA") Or lsBestand.ToUpper.EndsWith(".LDH") Or lsBestand.ToUpper.EndsWith(".LMP") Or lsBestand.ToUpper.EndsWith(".LMS") Or lsBestand.ToUpper.EndsWith(".CRE") Or lsBestand.ToUpper.EndsWith(".HHM") Or lsBestand.ToUpper.EndsWith(".FOT") Or lsBestand.ToUpper.EndsWith(".LDZ") Or lsBestand.ToUpper.EndsWith(".STR") Or lsBestand.ToUpper.EndsWith(".SPI") Or lsBestand.ToUpper.EndsWith(".LDD") Or lsBestand.ToUpper.EndsWith(".LDE") Or lsBestand.ToUpper.EndsWith(".LDC") Or [Type].ToLower = "pocketlrs" And lsBestand.ToUpper.EndsWith(".XLSX") Then
                            Dim lsDoel As String = gsDirResultsPocketLRS & Path.GetFileName(lsBestand)
                            Dim lbGekopieerd As Boolean = True
                            ' If the copy fails, the character just before the last underscore is
                            ' dropped and the copy is retried, until it works or the path is
                            ' shorter than 50 characters. For example, "...\p12_a.ldt" becomes
                            ' "...\p1_a.ldt". The archive copy uses whatever name was finally
                            ' reached.
                            Do
                                Try
                                    lbGekopieerd = True
                                    ToLog("Copy to: " & lsDoel)
                                    File.Copy(lsBestand, lsDoel, True)
                                Catch ex As Exception
                                    lbGekopieerd = False
                                    lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                End Try
                            Loop Until lbGekopieerd Or lsDoel.Length < 50
                            Try
                                File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                            Catch ex As Exception
                            End Try
                            File.Delete(lsBestand)
                            ' For .STR results, files named <base>_STRFILES_* in the same folder
                            ' go along to gsDirResultsPocketLRS; each failure is ignored.
                            If lsBestand.ToUpper.EndsWith(".STR") Then
                                Dim lsPad As String = lsBestand.Substring(0, lsBestand.LastIndexOf("\") + 1)
                                Dim lsNaam As String = lsBestand.Substring(lsBestand.LastIndexOf("\") + 1)
                                lsNaam = lsNaam.Substring(0, lsNaam.Length - 4)
                                Dim diMap As New DirectoryInfo(lsPad)
                                Dim fiBestanden As FileInfo() = diMap.GetFiles(lsNaam & "_STRFILES_*.*")
                                If fiBestanden.Length > 0 Then
                                    For Each fiBestand As FileInfo In fiBestanden
                                        Try
                                            File.Copy(fiBestand.FullName, gsDirResultsPocketLRS & fiBestand.Name, True)
                                            File.Delete(fiBestand.FullName)
                                        Catch ex As Exception
                                        End Try
                                    Next
                                End If
                            End If
                            ' Same as above for .SPI results, using the _SPIFILES_ suffix.
                            If lsBestand.ToUpper.EndsWith(".SPI") Then
                                Dim lsPad As String = lsBestand.Substring(0, lsBestand.LastIndexOf("\") + 1)
                                Dim lsNaam As String = lsBestand.Substring(lsBestand.LastIndexOf("\") + 1)
                                lsNaam = lsNaam.Substring(0, lsNaam.Length - 4)
                                Dim diMap As New DirectoryInfo(lsPad)
                                Dim fiBestanden As FileInfo() = diMap.GetFiles(lsNaam & "_SPIFILES_*.*")
                                If fiBestanden.Length > 0 Then
                                    For Each fiBestand As FileInfo In fiBestanden
                                        Try
                                            File.Copy(fiBestand.FullName, gsDirResultsPocketLRS & fiBestand.Name, True)
                                            File.Delete(fiBestand.FullName)
                                        Catch ex As Exception
                                        End Try
                                    Next
                                End If
                            End If
                        ElseIf lsBestand.ToUpper.EndsWith(".UTV") Then
                            ' wordt verwerkt bij het LDR bestand
                        ElseIf lsBestand.ToUpper.EndsWith(".LDP") Then
                            ' .LDP results use the same copy-with-shortening, after which every
                            ' <base>_*_AAIBG.* file is moved the same way.
                            Dim lsDoel As String = gsDirResultsPocketLRS & Path.GetFileName(lsBestand)
                            Dim lbGekopieerd As Boolean = True
                            Do
                                Try
                                    lbGekopieerd = True
                                    File.Copy(lsBestand, lsDoel, True)
                                Catch ex As Exception
                                    lbGekopieerd = False
                                    lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                End Try
                            Loop Until lbGekopieerd Or lsDoel.Length < 50
                            Try
                                File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                            Catch ex As Exception
                            End Try
                            File.Delete(lsBestand)
                            Dim lsPad As String = lsBestand.Substring(0, lsBestand.LastIndexOf("\") + 1)
                            Dim lsNaam As String = lsBestand.Substring(lsBestand.LastIndexOf("\") + 1)
                            lsNaam = lsNaam.Substring(0, lsNaam.Length - 4)
                            Dim lsAaibgBestanden() As String = Directory.GetFiles(lsPad, lsNaam & "_*_AAIBG.*")
                            For Each lsAaibg As String In lsAaibgBestanden
                                lsDoel = gsDirResultsPocketLRS & Path.GetFileName(lsAaibg)
                                lbGekopieerd = True
                                Do
                                    Try
                                        lbGekopieerd = True
                                        File.Copy(lsAaibg, lsDoel, True)
                                    Catch ex As Exception
                                        lbGekopieerd = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                Loop Until lbGekopieerd Or lsDoel.Length < 50
                                Try
                                    File.Copy(lsAaibg, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                                File.Delete(lsAaibg)
                            Next
                        ElseIf lsBestand.ToUpper.EndsWith(".HOT") Then
                            ' A .HOT file is text, and its second line ends in the extension of an
                            ' attachment. For example, "p1.hot" whose second line is "C:\f\a.jpg"
                            ' points at "p1.jpg" next to it, which is copied to "<results>\p1.jpg"
                            ' before the .hot file itself.
                            Dim lsDoel As String = gsDirResultsPocketLRS & Path.GetFileName(lsBestand)
                            Dim fsHot As New FileStream(lsBestand, FileMode.Open)
                            Dim srHot As New StreamReader(fsHot, Encoding.Default)
                            Dim lsRegels() As String = Split(srHot.ReadToEnd, vbCrLf)
                            srHot.Close()
                            fsHot.Close()
                            Dim lsBijlage As String = Mid(lsBestand, 1, lsBestand.Length - 4) & Mid(lsRegels(1), InStrRev(lsRegels(1), "."))
                            Dim lbGekopieerd As Boolean = True
                            If File.Exists(lsBijlage) Then
                                Dim lsDoelBijlage As String = Mid(lsDoel, 1, lsDoel.Length - 4) & Mid(lsRegels(1), InStrRev(lsRegels(1), "."))
                                Do
                                    Try
                                        lbGekopieerd = True
                                        File.Copy(lsBijlage, lsDoelBijlage, True)
                                    Catch ex As Exception
                                        lbGekopieerd = False
                                        lsDoelBijlage = Left(lsDoelBijlage, InStrRev(lsDoelBijlage, "_") - 2) & Mid(lsDoelBijlage, InStrRev(lsDoelBijlage, "_"))
                                    End Try
                                Loop Until lbGekopieerd Or lsDoelBijlage.Length < 50
                                Try
                                    File.Copy(lsBijlage, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoelBijlage, InStrRev(lsDoelBijlage, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                                File.Delete(lsBijlage)
                            End If
                            Do
                                Try
                                    lbGekopieerd = True
                                    File.Copy(lsBestand, lsDoel, True)
                                Catch ex As Exception
                                    lbGekopieerd = False
                                    lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                End Try
                            Loop Until lbGekopieerd Or lsDoel.Length < 50
                            Try
                                File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                            Catch ex As Exception
                            End Try
                            File.Delete(lsBestand)
                        ElseIf lsBestand.ToUpper.EndsWith(".LWI") Then
                            Dim lbVerwerken As Boolean = True
                            Dim lsMeldingEmail As String = ""
                            ' In comm or service mode no e-mail is sent and lbVerwerken stays
                            ' True. Otherwise SendEmailWijzigingen may clear it and supply a
                            ' status message.
                            If gbCommModus Or gbStartFromService Then
                            Else
                                SendEmailWijzigingen(lsBestand, NickName, lsMeldingEmail, lbVerwerken)
                            End If
                            If lbVerwerken Then
                                Dim lsDoel As String = gsDirResultsPocketLRS & Path.GetFileName(lsBestand)
                                Do
                                    Try
                                        lbVerwerken = True
                                        File.Copy(lsBestand, lsDoel, True)
                                    Catch ex As Exception
                                        lbVerwerken = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                    If lbVerwerken Or lsDoel.Length < 50 Then
                                        ' programnaam keeps the results path the .LWI copy finally
                                        ' got; the comm-mode block below reuses its file name.
                                        programnaam = lsDoel
                                        Exit Do
                                    End If
                                Loop
                                lsDoel = gsDirWijzigingen & Path.GetFileName(lsBestand)
                                Do
                                    Try
                                        lbVerwerken = True
                                        File.Copy(lsBestand, lsDoel, True)
                                    Catch ex As Exception
                                        lbVerwerken = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                Loop Until lbVerwerken Or lsDoel.Length < 50
                                Try
                                    File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                            End If
                            Dim lsProject As String = Mid(lsBestand, InStrRev(lsBestand, "\") + 1)
                            lsProject = Mid(lsProject, 1, Len(lsProject) - 4)
                            frmHoofdmenu.StatusText(NickName & ": " & TEKST(358) & " " & lsProject, True, True)
                            If lsMeldingEmail <> "" Then frmHoofdmenu.StatusText(NickName & ": " & lsMeldingEmail, True, True)
                            ' In comm or service mode the .LWI also goes to
                            ' gsDirWijzigingenTussenbestand. When gsDirStatusTussenbestand is set,
                            ' a companion file "<name>2" holding the nickname is written next to
                            ' it. The old companion is deleted first because FileMode.CreateNew
                            ' fails on an existing file.
                            If gbCommModus Or gbStartFromService Then
                                If gsDirWijzigingenTussenbestand <> "" Then
                                    File.Copy(lsBestand, gsDirWijzigingenTussenbestand & Path.GetFileName(programnaam), True)
                                    If gsDirStatusTussenbestand <> "" Then
                                        File.Delete(gsDirWijzigingenTussenbestand & Path.GetFileName(programnaam) & "2")
                                        Dim fsStatus As New FileStream(gsDirWijzigingenTussenbestand & Path.GetFileName(programnaam) & "2", FileMode.CreateNew, FileAccess.Write)
                                        Dim swStatus As New StreamWriter(fsStatus) With {.NewLine = vbCrLf}
                                        swStatus.WriteLine(NickName)
                                        swStatus.Close()
                                        fsStatus.Close()
                                    End If
                                End If
                            End If
                            File.Delete(lsBestand)
                        ElseIf lsBestand.ToUpper.EndsWith("Opdrachtbon.opd".ToUpper) Then
                            ToLog("FtpRecieve: Vewerk Opdrachtbon.opd")
                            ' A new order form replaces any pending .OPD files in the device's
                            ' send folder.
                            If LigtBinnenMap(gsDirDataSend, gsDirDataSend & NickName & "\" & [Type] & "\") Then
                                DeleteFiles(gsDirDataSend & NickName & "\" & [Type] & "\", "*.OPD")
                            End If
                            ' In comm or service mode, each non-empty line is extended with
                            ' "nickname|type|", so "A|B|" becomes "A|B|insp1|LRS|". The result is
                            ' written under a timestamped name and moved into
                            ' gsDirOpdrachtbonnenTussenbestand. The loop below then waits for it
                            ' to disappear from that folder, checking every 300 ms for up to 50
                            ' seconds. If it is still there, the device gets [NO_OPDRACHTBON2] and
                            ' the file is removed.
                            If gbCommModus Or gbStartFromService Then
                                Dim lsOpdrachtbonNaam As String = Format(DateTime.Now, "yyyyMMddHHmmss") & "_Opdrachtbon.OPD"
                                Dim lsOpdrachtbonPad As String = ProperPath(lsBestand.Substring(0, lsBestand.Length - "Opdrachtbon.opd".Length))
                                Dim srOpdrachtbon As New StreamReader(lsBestand, Encoding.Default)
                                Dim lsRegels() As String = Split(srOpdrachtbon.ReadToEnd, vbCrLf)
                                srOpdrachtbon.Close()
                                If lsRegels.Length > 0 Then
                                    For liRegel As Integer = 1 To lsRegels.Length
                                        If lsRegels(liRegel - 1) <> "" Then
                                            lsRegels(liRegel - 1) = lsRegels(liRegel - 1) & NickName & "|" & [Type] & "|"
                                        End If
                                    Next
                                End If
                                Dim fsOpdrachtbon As New FileStream(lsOpdrachtbonPad & lsOpdrachtbonNaam, FileMode.Create)
                                Dim swOpdrachtbon As New StreamWriter(fsOpdrachtbon, Encoding.Default) With {.NewLine = vbCrLf}
                                If lsRegels.Length > 0 Then
                                    For liRegel As Integer = 1 To lsRegels.Length
                                        If lsRegels(liRegel - 1) <> "" Then swOpdrachtbon.WriteLine(lsRegels(liRegel - 1))
                                    Next
                                End If
                                swOpdrachtbon.Close()
                                File.Copy(lsOpdrachtbonPad & lsOpdrachtbonNaam, gsDirOpdrachtbonnenTussenbestand & lsOpdrachtbonNaam)
                                File.Delete(lsOpdrachtbonPad & lsOpdrachtbonNaam)
                                Dim dtStart As DateTime = DateTime.Now
                                Dim lbOpgepakt As Boolean = False
                                Dim liWachttijd As Integer = 50
                                Do
                                    If Not File.Exists(gsDirOpdrachtbonnenTussenbestand & lsOpdrachtbonNaam) Then
                                        lbOpgepakt = True
                                        Exit Do
                                    End If
                                    Thread.Sleep(300)
                                Loop While CInt(DateTime.Now.Subtract(dtStart).TotalSeconds) < liWachttijd
                                If Not lbOpgepakt Then
                                    SendMessage("[NO_OPDRACHTBON2]")
                                    File.Delete(gsDirOpdrachtbonnenTussenbestand & lsOpdrachtbonNaam)
                                End If
                                File.Delete(lsBestand)
                            Else
                                ' Outside that mode, the form is handled directly when
                                ' gsModusDatabase is "1"; otherwise the device gets
                                ' [NO_OPDRACHTBON].
                                If gsModusDatabase = "1" Then
                                    VerwerkOpdrachtbonOpd(lsBestand, NickName, [Type])
                                Else
                                    SendMessage("[NO_OPDRACHTBON]")
                                End If
                                File.Delete(lsBestand)
                            End If
                            ToLog("FtpRecieve: Einde verwerken opdrachtbon.opd")
                        ElseIf lsBestand.ToUpper.EndsWith(".LDR") Then
                            Dim lbFileError As Boolean = False
                            Dim lsFileError As String = "|"
                            ToLog("FtpReceive: verwerk LDR")
                            Dim lsDoel As String
                            Dim lbGekopieerd As Boolean = True
                            ' The .UTV companion shares the base name and is moved first, so its
                            ' final path is known.
                            Dim lsUtv As String = Path.GetFileName(lsBestand)
                            lsUtv = lsUtv.Substring(0, lsUtv.Length - 3) & "UTV"
                            lsDoel = gsDirResultsPocketLRS & lsUtv
                            If File.Exists(lsBestand.Substring(0, lsBestand.Length - 3) & "UTV") Then
                                Do
                                    Try
                                        lbGekopieerd = True
                                        File.Copy(lsBestand.Substring(0, lsBestand.Length - 3) & "UTV", lsDoel, True)
                                    Catch ex As Exception
                                        lbGekopieerd = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                Loop Until lbGekopieerd Or lsDoel.Length < 50
                                Try
                                    File.Copy(lsBestand.Substring(0, lsBestand.Length - 3) & "UTV", gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                                File.Delete(lsBestand.Substring(0, lsBestand.Length - 3) & "UTV")
                            End If
                            ' Unless gsOverwriteUTVFromField is "1", the .UTV at that path is
                            ' replaced by seven lines from the matching gsInspectorInfo entry:
                            ' nickname, name, address, place, e-mail, phone and fax.
                            If gsOverwriteUTVFromField <> "1" Then
                                For liInsp As Integer = 1 To giNrInspectorInfo
                                    If gsInspectorInfo(liInsp).Nickname.Trim.ToLower = NickName.Trim.ToLower Then
                                        If File.Exists(lsDoel) Then File.Delete(lsDoel)
                                        Dim fsUtv As New FileStream(lsDoel, FileMode.CreateNew, FileAccess.Write)
                                        Dim swUtv As New StreamWriter(fsUtv, Encoding.Default)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Nickname)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Name)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Adress)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Place)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Email)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Tel)
                                        swUtv.WriteLine(gsInspectorInfo(liInsp).Fax)
                                        swUtv.Close()
                                        fsUtv.Close()
                                        Exit For
                                    End If
                                Next
                            End If
                            ' _DOC_, _REPORT_ and _REQUEST_ files with the same base move to the
                            ' results folder the same way, before the .LDR itself.
                            Dim lsPad As String = lsBestand.Substring(0, lsBestand.LastIndexOf("\") + 1)
                            Dim lsNaam As String = lsBestand.Substring(lsBestand.LastIndexOf("\") + 1)
                            lsNaam = lsNaam.Substring(0, lsNaam.Length - 4)
                            Dim lsDocBestanden() As String = Directory.GetFiles(lsPad, lsNaam & "_DOC_*.*")
                            For Each lsDoc As String In lsDocBestanden
                                lsDoel = gsDirResultsPocketLRS & Path.GetFileName(lsDoc)
                                lbGekopieerd = True
                                Do
                                    Try
                                        lbGekopieerd = True
                                        File.Copy(lsDoc, lsDoel, True)
                                    Catch ex As Exception
                                        lbGekopieerd = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                Loop Until lbGekopieerd Or lsDoel.Length < 50
                                Try
                                    File.Copy(lsDoc, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                                File.Delete(lsDoc)
                            Next
                            Dim lsReportBestanden() As String = Directory.GetFiles(lsPad, lsNaam & "_REPORT_*.*")
                            For Each lsReport As String In lsReportBestanden
                                lsDoel = gsDirResultsPocketLRS & Path.GetFileName(lsReport)
                                lbGekopieerd = True
                                Do
                                    Try
                                        lbGekopieerd = True
                                        File.Copy(lsReport, lsDoel, True)
                                    Catch ex As Exception
                                        lbGekopieerd = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                Loop Until lbGekopieerd Or lsDoel.Length < 50
                                Try
                                    File.Copy(lsReport, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                                File.Delete(lsReport)
                            Next
                            Dim lsRequestBestanden() As String = Directory.GetFiles(lsPad, lsNaam & "_REQUEST_*.*")
                            For Each lsRequest As String In lsRequestBestanden
                                lsDoel = gsDirResultsPocketLRS & Path.GetFileName(lsRequest)
                                lbGekopieerd = True
                                Do
                                    Try
                                        lbGekopieerd = True
                                        File.Copy(lsRequest, lsDoel, True)
                                    Catch ex As Exception
                                        lbGekopieerd = False
                                        lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                    End Try
                                Loop Until lbGekopieerd Or lsDoel.Length < 50
                                Try
                                    File.Copy(lsRequest, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsDoel, InStrRev(lsDoel, "\") + 1), True)
                                Catch ex As Exception
                                End Try
                                File.Delete(lsRequest)
                            Next
                            lsDoel = gsDirResultsPocketLRS & Path.GetFileName(lsBestand)
                            lbGekopieerd = True
                            Do
                                Try
                                    lbGekopieerd = True
                                    File.Copy(lsBestand, lsDoel, True)
                                Catch ex As Exception
                                    lbGekopieerd = False
                                    lsDoel = Left(lsDoel, InStrRev(lsDoel, "_") - 2) & Mid(lsDoel, InStrRev(lsDoel, "_"))
                                End Try
                            Loop Until lbGekopieerd Or lsDoel.Length < 50
                            ' VerwerkOntvangen gets the .LDR's final results path.
                            frmHoofdmenu.VerwerkOntvangen(NickName, lsDoel, gsNameLRS)
                            ToLog("FtpReceive: verwerk LDR gereed")
                            If File.Exists(lsBestand) Then File.Delete(lsBestand)
                            ' Unzip reports zero-byte entries as "|S0:a|S0:b|". Joined after "|",
                            ' the doubled bars are collapsed, the leading bar is dropped and the
                            ' remaining bars become '#', giving "[FILEERRORATT]p1.ldr@S0:a#S0:b#".
                            ' The same text is logged to the database.
                            If lsNulByteFiles <> "" And lsNulByteFiles <> "|" Then
                                lsFileError &= lsNulByteFiles
                                lsFileError = lsFileError.Replace("||", "|")
                                lbFileError = True
                            End If
                            If lbFileError Then
                                If lsFileError.StartsWith("|") Then lsFileError = lsFileError.Substring(1)
                                lsFileError = lsFileError.Replace("|", "#")
                                SendMessage("[FILEERRORATT]" & Path.GetFileName(lsBestand) & "@" & lsFileError)
                                LogToDBdirect("RALVORIA Server Service", "2", "1", "Ontbrekende bijlagen tijdens communicatie", "Er ontbreken 1 of meer bijlagen tijdens communicatie: " & Path.GetFileName(lsBestand) & "@" & lsFileError, gsLogPermission)
                            End If
                        ElseIf lsBestand.ToUpper.EndsWith(".ASB") Or lsBestand.ToUpper.EndsWith(".ECB") Then
                            ToLog("FtpRecieve: process ASB or ECB file=" & lsBestand)
                            Dim lsDoelMap As String = ""
                            Dim srAsb As New StreamReader(lsBestand, Encoding.Default)
                            Dim lsRegels() As String = Split(srAsb.ReadToEnd, vbCrLf)
                            srAsb.Close()
                            ' The default target is gsDirResultsAsbest, or the end-control folder
                            ' when gbFlagEindcontrole is set. A "78|" line can name another
                            ' folder, which is created if missing and used only when it lies
                            ' inside the default folder; otherwise it is ignored.
                            lsDoelMap = gsDirResultsAsbest
                            If gbFlagEindcontrole Then lsDoelMap = gsDirResultsAsbestEindcontrole
                            Dim lsOrigineleLocatie As String = ""
                            Dim lsBestandsnaam As String
                            Dim lsProject As String
                            Dim lbVerwerken As Boolean
                            If lsRegels.Length > 0 Then
                                For liRegel As Integer = 1 To lsRegels.Length
                                    If lsRegels(liRegel - 1).StartsWith("78|") Then
                                        lsOrigineleLocatie = GetField(lsRegels(liRegel - 1), 2)
                                        ToLog("FtpRecieve: originele locatie uit ASB or ECB file=" & lsOrigineleLocatie)
                                        If LigtBinnenMap(lsDoelMap, lsOrigineleLocatie) AndAlso Not Directory.Exists(lsOrigineleLocatie) Then
                                            Try
                                                Directory.CreateDirectory(lsOrigineleLocatie)
                                            Catch ex As Exception
                                                ToLog("FtpRecieve: FOUT bij aanmaken originele locatie")
                                            End Try
                                        End If
                                        If lsOrigineleLocatie <> "" AndAlso LigtBinnenMap(lsDoelMap, lsOrigineleLocatie) AndAlso Directory.Exists(lsOrigineleLocatie) Then
                                            lsDoelMap = lsOrigineleLocatie
                                            ToLog("FtpRecieve: Gebruik aangepaste locatie")
                                        Else
                                            lsOrigineleLocatie = ""
                                            ToLog("FtpRecieve: Gebruik NIET aangepaste locatie maar default")
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                            lsBestandsnaam = lsBestand.Substring(lsBestand.LastIndexOf("\") + 1)
                            lsBestandsnaam = lsBestandsnaam.Substring(0, lsBestandsnaam.LastIndexOf("."))
                            ' When no such folder is used, the project gets its own subfolder
                            ' named after the file's base name.
                            If lsOrigineleLocatie = "" Then
                                lsDoelMap = lsDoelMap & lsBestandsnaam & "\"
                            End If
                            If Not Directory.Exists(lsDoelMap) Then Directory.CreateDirectory(lsDoelMap)
                            lsProject = lsBestandsnaam
                            ' An existing copy is first saved as
                            ' Backup\<base>_<yyyyMMddHHmmss>.ASBACK, so a resend keeps the
                            ' previous version.
                            If File.Exists(lsDoelMap & Path.GetFileName(lsBestand)) Then
                                Try
                                    Dim lsBackupNaam As String = Path.GetFileName(lsBestand)
                                    lsBackupNaam = lsBackupNaam.Substring(0, lsBackupNaam.LastIndexOf("."))
                                    If Not Directory.Exists(lsDoelMap & "Backup\") Then Directory.CreateDirectory(lsDoelMap & "Backup\")
                                    File.Copy(lsDoelMap & Path.GetFileName(lsBestand), lsDoelMap & "Backup\" & lsBackupNaam & "_" & Format(DateTime.Now, "yyyyMMddHHmmss") & ".ASBACK", True)
                                Catch ex As Exception
                                    ToLog("FtpRecieve: Backup bestaande ASB bestand niet gelukt: " & ex.Message.ToString)
                                End Try
                            End If
                            lbVerwerken = True
                            File.Copy(lsBestand, lsDoelMap & Path.GetFileName(lsBestand), True)
                            If lbVerwerken Then
                                ' The _APEX.XML companion gets the same treatment, with an .XMBACK
                                ' backup.
                                Dim lsApexXml As String = lsBestand.Substring(0, lsBestand.Length - 4) & "_APEX.XML"
                                If File.Exists(lsDoelMap & Path.GetFileName(lsApexXml)) Then
                                    Try
                                        Dim lsBackupNaam As String = Path.GetFileName(lsApexXml)
                                        lsBackupNaam = lsBackupNaam.Substring(0, lsBackupNaam.LastIndexOf("."))
                                        If Not Directory.Exists(lsDoelMap & "Backup\") Then Directory.CreateDirectory(lsDoelMap & "Backup\")
                                        File.Copy(lsDoelMap & Path.GetFileName(lsApexXml), lsDoelMap & "Backup\" & lsBackupNaam & "_" & Format(DateTime.Now, "yyyyMMddHHmmss") & ".XMBACK", True)
                                    Catch ex As Exception
                                        ToLog("FtpRecieve: Backup bestaande ASB bestand niet gelukt: " & ex.Message.ToString)
                                    End Try
                                End If
                                If File.Exists(lsApexXml) Then
                                    Try
                                        File.Copy(lsApexXml, lsDoelMap & Path.GetFileName(lsApexXml), True)
                                    Catch ex As Exception
                                    End Try
                                End If
                                Dim lbFoutBijlage As Boolean = False
                                Dim lsFoutBijlagen As String = "|"
                                Dim dtAlive As DateTime = DateTime.Now
                                If lsRegels.Length > 0 Then
                                    Dim lsXmlBestanden() As String
                                    For liRegel As Integer = 1 To lsRegels.Length
                                        ' Sends [Alive] every 45 seconds while the lines are
                                        ' walked.
                                        If DateTime.Now.Subtract(dtAlive).TotalSeconds > 45 Then
                                            SendMessage("[Alive]")
                                            dtAlive = DateTime.Now
                                        End If
                                        If lsRegels(liRegel - 1).StartsWith("10|") Then
                                            lsBestandsnaam = GetField(lsRegels(liRegel - 1), 3)
                                            Dim lbFout As Boolean = False
                                            If lsBestandsnaam <> "" AndAlso LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) AndAlso LigtBinnenMap(lsDoelMap, lsDoelMap & lsBestandsnaam) AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                Try
                                                    File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                Catch ex As Exception
                                                    lbFout = True
                                                End Try
                                                If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                    Try
                                                        File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, IO.FileAttributes.Normal)
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Else
                                                lbFout = True
                                            End If
                                            If lbFout Then
                                                lbFoutBijlage = True
                                                Dim lsOmschrijving As String = GetField(lsRegels(liRegel - 1), 2)
                                                ' For a 10 line, a field 2 of "0" is reported as
                                                ' "project". Any other value is matched against
                                                ' field 6 of "1|" lines or field 38 of "2|" lines
                                                ' and reported as "ruimte" or "bron" followed by
                                                ' field 2 of the matching line.
                                                If lsOmschrijving = "0" Then
                                                    lsOmschrijving = "project"
                                                Else
                                                    For liZoek As Integer = 1 To lsRegels.Length
                                                        If lsRegels(liZoek - 1).StartsWith("1|") Then
                                                            If GetField(lsRegels(liZoek - 1), 6) = lsOmschrijving Then
                                                                lsOmschrijving = "ruimte " & GetField(lsRegels(liZoek - 1), 2)
                                                                Exit For
                                                            End If
                                                        End If
                                                        If lsRegels(liZoek - 1).StartsWith("2|") Then
                                                            If GetField(lsRegels(liZoek - 1), 38) = lsOmschrijving Then
                                                                lsOmschrijving = "bron " & GetField(lsRegels(liZoek - 1), 2)
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                                frmHoofdmenu.StatusText(TEKST(2049) & " " & lsOmschrijving & " (" & lsBestandsnaam & ")", True, True)
                                                ' The list starts with a bar and every entry ends
                                                ' with one, so the lower-cased "|F:desc|" search
                                                ' finds duplicates anywhere and each description is
                                                ' listed once.
                                                If lsFoutBijlagen.ToLower.IndexOf("|" & ("F:" & lsOmschrijving).ToLower & "|") = -1 Then lsFoutBijlagen = lsFoutBijlagen & "F:" & lsOmschrijving & "|"
                                            End If
                                            ' Also moves the .GDT, .JHT and thumbnail companions
                                            ' of the attachment, whether or not the copy above
                                            ' worked.
                                            FtpReceiveFotosSub(GetField(lsRegels(liRegel - 1), 3), lsDoelMap)
                                        End If
                                        If lsRegels(liRegel - 1).StartsWith("11|") Then
                                            Dim lbFout As Boolean = False
                                            lsBestandsnaam = GetField(lsRegels(liRegel - 1), 5)
                                            If lsBestandsnaam <> "" Then
                                                If LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) AndAlso LigtBinnenMap(lsDoelMap, lsDoelMap & lsBestandsnaam) AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                    Try
                                                        File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                    Catch ex As Exception
                                                        lbFout = True
                                                    End Try
                                                    If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                        Try
                                                            File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, IO.FileAttributes.Normal)
                                                        Catch ex As Exception
                                                        End Try
                                                        Try
                                                            File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                                        Catch ex As Exception
                                                        End Try
                                                    End If
                                                Else
                                                    lbFout = True
                                                End If
                                            End If
                                            If lbFout Then
                                                frmHoofdmenu.StatusText(TEKST(2050) & " " & GetField(lsRegels(liRegel - 1), 2) & " (" & lsBestandsnaam & ")", True, True)
                                                lbFoutBijlage = True
                                                If lsFoutBijlagen.ToLower.IndexOf(("|D:" & GetField(lsRegels(liRegel - 1), 2) & "|").ToLower) = -1 Then lsFoutBijlagen = lsFoutBijlagen & "D:" & GetField(lsRegels(liRegel - 1), 2) & "|"
                                            End If
                                            FtpReceiveFotosSub(GetField(lsRegels(liRegel - 1), 5), lsDoelMap)
                                        End If
                                        If lsRegels(liRegel - 1).StartsWith("12|") Then
                                            Dim lbFout As Boolean = False
                                            lsBestandsnaam = GetField(lsRegels(liRegel - 1), 4)
                                            If lsBestandsnaam <> "" Then
                                                If LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) AndAlso LigtBinnenMap(lsDoelMap, lsDoelMap & lsBestandsnaam) AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                    Try
                                                        File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                    Catch ex As Exception
                                                        lbFout = True
                                                    End Try
                                                    If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                        Try
                                                            File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, IO.FileAttributes.Normal)
                                                        Catch ex As Exception
                                                        End Try
                                                        Try
                                                            File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                                        Catch ex As Exception
                                                        End Try
                                                    End If
                                                Else
                                                    lbFout = True
                                                End If
                                            End If
                                            If lbFout Then
                                                frmHoofdmenu.StatusText(TEKST(2051) & " " & GetField(lsRegels(liRegel - 1), 2) & " (" & lsBestandsnaam & ")", True, True)
                                                lbFoutBijlage = True
                                                If lsFoutBijlagen.ToLower.IndexOf(("|N:" & GetField(lsRegels(liRegel - 1), 2) & "|").ToLower) = -1 Then lsFoutBijlagen = lsFoutBijlagen & "N:" & GetField(lsRegels(liRegel - 1), 2) & "|"
                                            End If
                                            FtpReceiveFotosSub(GetField(lsRegels(liRegel - 1), 4), lsDoelMap)
                                        End If
                                        If lsRegels(liRegel - 1).StartsWith("18|") Then
                                            Dim lbFout As Boolean = False
                                            lsBestandsnaam = GetField(lsRegels(liRegel - 1), 3)
                                            If lsBestandsnaam <> "" AndAlso LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) AndAlso LigtBinnenMap(lsDoelMap, lsDoelMap & lsBestandsnaam) AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                Try
                                                    File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                Catch ex As Exception
                                                    lbFout = True
                                                End Try
                                                If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                    Try
                                                        File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, IO.FileAttributes.Normal)
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Else
                                                lbFout = True
                                            End If
                                            If lbFout Then
                                                lbFoutBijlage = True
                                                Dim lsOmschrijving As String = GetField(lsRegels(liRegel - 1), 2)
                                                ' For an 18 line, the description is matched against
                                                ' field 19 of "14|" lines and reported as "monster"
                                                ' followed by field 4.
                                                For liZoek As Integer = 1 To lsRegels.Length
                                                    If lsRegels(liZoek - 1).StartsWith("14|") Then
                                                        If GetField(lsRegels(liZoek - 1), 19) = lsOmschrijving Then
                                                            lsOmschrijving = "monster " & GetField(lsRegels(liZoek - 1), 4)
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                                frmHoofdmenu.StatusText(TEKST(2052) & " " & lsOmschrijving & " (" & lsBestandsnaam & ")", True, True)
                                                If lsFoutBijlagen.ToLower.IndexOf(("|FM:" & lsOmschrijving & "|").ToLower) = -1 Then lsFoutBijlagen = lsFoutBijlagen & "FM:" & lsOmschrijving & "|"
                                            End If
                                            FtpReceiveFotosSub(GetField(lsRegels(liRegel - 1), 3), lsDoelMap)
                                        End If
                                        If lsRegels(liRegel - 1).StartsWith("19|") Then
                                            Dim lbFout As Boolean = False
                                            lsBestandsnaam = GetField(lsRegels(liRegel - 1), 3)
                                            If lsBestandsnaam <> "" AndAlso LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) AndAlso LigtBinnenMap(lsDoelMap, lsDoelMap & lsBestandsnaam) AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                Try
                                                    File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                Catch ex As Exception
                                                    lbFout = True
                                                End Try
                                                If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                    Try
                                                        File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, IO.FileAttributes.Normal)
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Else
                                                lbFout = True
                                            End If
                                            If lbFout Then
                                                lbFoutBijlage = True
                                                Dim lsOmschrijving As String = GetField(lsRegels(liRegel - 1), 4)
                                                lsOmschrijving = "uitsluiting/beperking " & lsOmschrijving
                                                frmHoofdmenu.StatusText(TEKST(2055) & " " & lsOmschrijving & " (" & lsBestandsnaam & ")", True, True)
                                                If lsFoutBijlagen.ToLower.IndexOf(("|FM:" & lsOmschrijving & "|").ToLower) = -1 Then lsFoutBijlagen = lsFoutBijlagen & "FM:" & lsOmschrijving & "|"
                                            End If
                                            FtpReceiveFotosSub(GetField(lsRegels(liRegel - 1), 3), lsDoelMap)
                                        End If
                                        If lsRegels(liRegel - 1).StartsWith("54|") Then
                                            Dim lbFout As Boolean = False
                                            lsBestandsnaam = GetField(lsRegels(liRegel - 1), 3)
                                            If lsBestandsnaam <> "" AndAlso LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) AndAlso LigtBinnenMap(lsDoelMap, lsDoelMap & lsBestandsnaam) AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                Try
                                                    File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                Catch ex As Exception
                                                    lbFout = True
                                                End Try
                                                If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                    Try
                                                        File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, IO.FileAttributes.Normal)
                                                    Catch ex As Exception
                                                    End Try
                                                    Try
                                                        File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                                    Catch ex As Exception
                                                    End Try
                                                End If
                                            Else
                                                lbFout = True
                                            End If
                                            If lbFout Then
                                                lbFoutBijlage = True
                                                Dim lsOmschrijving As String = GetField(lsRegels(liRegel - 1), 2)
                                                frmHoofdmenu.StatusText(TEKST(2080) & " '" & lsOmschrijving & "' (" & lsBestandsnaam & ")", True, True)
                                                If lsFoutBijlagen.ToLower.IndexOf(("|TP:" & lsOmschrijving & "|").ToLower) = -1 Then lsFoutBijlagen = lsFoutBijlagen & "TP:" & lsOmschrijving & "|"
                                            End If
                                            FtpReceiveFotosSub(GetField(lsRegels(liRegel - 1), 3), lsDoelMap)
                                        End If
                                    Next
                                    ' O_<project>_*.xml files in the received folder are moved to
                                    ' the target as well.
                                    lsXmlBestanden = Directory.GetFiles(ProperPath(gsDirDataReceived & NickName), "O_" & lsProject & "_*.xml")
                                    If lsXmlBestanden.Length > 0 Then
                                        For liXml As Integer = 1 To lsXmlBestanden.Length
                                            lsBestandsnaam = lsXmlBestanden(liXml - 1).ToString
                                            If lsBestandsnaam.LastIndexOf("\") > -1 Then lsBestandsnaam = lsBestandsnaam.Substring(lsBestandsnaam.LastIndexOf("\") + 1)
                                            If lsBestandsnaam <> "" AndAlso File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then
                                                File.Copy(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam, lsDoelMap & lsBestandsnaam, True)
                                                If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam) Then File.Delete(ProperPath(gsDirDataReceived & NickName) & lsBestandsnaam)
                                            End If
                                        Next
                                    End If
                                    If lsNulByteFiles <> "" And lsNulByteFiles <> "|" Then
                                        lsFoutBijlagen &= lsNulByteFiles
                                        lsFoutBijlagen = lsFoutBijlagen.Replace("||", "|")
                                        lbFoutBijlage = True
                                    End If
                                    ' Same encoding as for .LDR. For example, "|F:project|" plus
                                    ' "|S0:x.jpg|" becomes "[FILEERRORATT]P1@F:project#S0:x.jpg#".
                                    If lbFoutBijlage Then
                                        If lsFoutBijlagen.StartsWith("|") Then lsFoutBijlagen = lsFoutBijlagen.Substring(1)
                                        lsFoutBijlagen = lsFoutBijlagen.Replace("|", "#")
                                        SendMessage("[FILEERRORATT]" & lsProject & "@" & lsFoutBijlagen)
                                        LogToDBdirect("RALVORIA Server Service", "2", "1", "Ontbrekende bijlagen tijdens communicatie", "Er ontbreken 1 of meer bijlagen tijdens communicatie: " & lsProject & "@" & lsFoutBijlagen, gsLogPermission)
                                    End If
                                End If
                                ' The type name passed on depends on gbFlagEindcontrole, which was
                                ' set at logon.
                                If gbFlagEindcontrole Then
                                    frmHoofdmenu.VerwerkOntvangen(NickName, lsDoelMap & Path.GetFileName(lsBestand), gsNameAsbestEindcontrole)
                                Else
                                    frmHoofdmenu.VerwerkOntvangen(NickName, lsDoelMap & Path.GetFileName(lsBestand), gsNameAsbest)
                                End If
                                If File.Exists(lsBestand) Then File.Delete(lsBestand)
                                Dim lsApexXmlOntvangen As String = lsBestand.Substring(0, lsBestand.Length - 4) & "_APEX.XML"
                                If File.Exists(lsApexXmlOntvangen) Then File.Delete(lsApexXmlOntvangen)
                                ' When gsModusSyrilin is "1", the stored file is also passed to
                                ' Syrilin_Exporteer.
                                If gsModusSyrilin = "1" Then SyrilinImExport.Syrilin_Exporteer(lsDoelMap & Path.GetFileName(lsBestand))
                            End If
                        ElseIf lsBestand.ToUpper.EndsWith(".BST") Then
                            ' .BST files are copied to gsDirResultsBST and passed on by their
                            ' received path, which is deleted only afterwards.
                            File.Copy(lsBestand, gsDirResultsBST & Path.GetFileName(lsBestand), True)
                            frmHoofdmenu.VerwerkOntvangen(NickName, lsBestand, gsNameBST)
                            If File.Exists(lsBestand) Then File.Delete(lsBestand)
                        ElseIf lsBestand.ToUpper.EndsWith(".BBG") Then
                            ' .BBG files are stored with the last three characters replaced by
                            ' "GBG", so "p1.BBG" becomes "p1.GBG", and an archive copy is kept.
                            File.Copy(lsBestand, gsDirResultsBST & Mid(Path.GetFileName(lsBestand), 1, Path.GetFileName(lsBestand).Length - 3) & "GBG", True)
                            File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameBST & "_" & Mid(lsBestand, InStrRev(lsBestand, "\") + 1), True)
                            File.Delete(lsBestand)
                        ElseIf InStr(lsBestand.ToUpper, "_PIC_") > 0 Then
                            ' The project name is the part before the last "_PIC_", and the photo
                            ' is stored under the part after it. For example, "P1_PIC_a.jpg" goes
                            ' to <results>\P1\a.jpg.
                            lsProjectNaam = Path.GetFileName(lsBestand)
                            lsProjectNaam = Mid(lsProjectNaam, 1, InStrRev(lsProjectNaam, "_PIC_") - 1)
                            If Not Directory.Exists(gsDirResultsPocketLRS & lsProjectNaam) Then Directory.CreateDirectory(gsDirResultsPocketLRS & lsProjectNaam)
                            Dim lsFoto As String = Path.GetFileName(lsBestand)
                            lsFoto = Mid(lsFoto, InStrRev(lsFoto, "_PIC_") + 5)
                            File.Copy(lsBestand, gsDirResultsPocketLRS & lsProjectNaam & "\" & lsFoto, True)
                            File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsBestand, InStrRev(lsBestand, "\") + 1), True)
                            File.Delete(lsBestand)
                        ElseIf InStr(lsBestand.ToUpper, "_INK_") > 0 Then
                            lsProjectNaam = Path.GetFileName(lsBestand)
                            lsProjectNaam = Mid(lsProjectNaam, 1, InStrRev(lsProjectNaam, "_INK_") - 1)
                            If Not Directory.Exists(gsDirResultsPocketLRS & lsProjectNaam) Then Directory.CreateDirectory(gsDirResultsPocketLRS & lsProjectNaam)
                            Dim lsInkt As String = Path.GetFileName(lsBestand)
                            ' Here the offset is +1, so the stored name keeps "INK_":
                            ' "P1_INK_x.png" goes to <results>\P1\INK_x.png.
                            lsInkt = Mid(lsInkt, InStrRev(lsInkt, "_INK_") + 1)
                            File.Copy(lsBestand, gsDirResultsPocketLRS & lsProjectNaam & "\" & lsInkt, True)
                            File.Copy(lsBestand, gsDirDataReceived & "Archief\" & NickName & "_" & gsNameLRS & "_" & Mid(lsBestand, InStrRev(lsBestand, "\") + 1), True)
                            File.Delete(lsBestand)
                        End If
                    Next
                End If
                ToLog("FtpRecieve: Alle bestanden uit zip verwerkt")
            Else
                ' A failed unzip only shows a status line, and the device gets no [FtpOk].
                ToLog("FtpRecieve: unzippen ontvangen bestand niet gelukt " & FullName)
                frmHoofdmenu.StatusText(TEKST(127) & " " & FullName, True, True)
            End If
        End If
#End Region

        ToLog("Correct afgerond")
' Success falls through to this label as well; closing already-closed objects inside a Try is
' harmless.
errExit:
        Try
            networkStream.Close()
        Catch ex As Exception

        End Try
        Try
            tcpListener.Stop()
        Catch ex As Exception

        End Try
        Try
            socket.Close()
        Catch ex As Exception

        End Try
        Try
            fs.Close()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#End Region

#End Region

#Region "3) Unzip file"

#Region "Unzip"
#End Region
    ''' <summary>
    ''' Returns False when the name does not end in "zip" (any case), when the file is missing, or
    ''' when anything throws during extraction. The target folder is created if needed and emptied
    ''' first. Entries are written flat under FolderName by their bare file name, so FolderName must
    ''' end with a separator, and same-named entries from different zip folders overwrite each
    ''' other. Directory entries, which have an empty file name, are skipped. Each empty result adds
    ''' "S0:&lt;name&gt;|" to lsNulByteFiles and shows a status line.
    ''' </summary>
    Public Function Unzip(ByVal FileName As String, ByVal FolderName As String, Optional ByVal DeleteZip As Boolean = False, Optional ByRef lsNulByteFiles As String = "") As Boolean
        ' NO ZIP FILE??
        If Right(FileName, 3).ToLower <> "zip" Then Return False

        ' NO FILE??
        If Not File.Exists(FileName) Then Return False

        ' SET VAR FOR ERROR DETECTION
        Dim ErrorFound As Boolean = False

        ' START UNPACK
        Dim dtKeepCheckAlive As DateTime = DateTime.Now
        Try

            ' MAP EXITS??
            If Not Directory.Exists(FolderName) Then
                Directory.CreateDirectory(FolderName)
            End If

            ' DELETE FILES IN MAP
            DeleteFiles(FolderName, "*")
            ' GetNextEntry returns entries in archive order and Nothing after the last one, which
            ' ends the loop.
            Using zipStream As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(File.OpenRead(FileName))
                Dim zipEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry = zipStream.GetNextEntry()
                ' pak alle bestanden uit
                Do While Not IsNothing(zipEntry)
                    Dim _file As String = Path.GetFileName(zipEntry.Name)
                    If _file <> String.Empty Then
                        ' bestand uitpakken
                        Using streamWriter As FileStream = System.IO.File.Create(FolderName & _file)
                            Dim Buffer As Integer = 2048
                            ' The upper bound of 2048 gives a 2049-byte array, and each Read asks
                            ' for its full length.
                            Dim data(2048) As Byte
                            Do
                                Buffer = zipStream.Read(data, 0, data.Length)
                                ' Sends [Alive] every 45 seconds during extraction, because the
                                ' device waits on the command connection.
                                If DateTime.Now.Subtract(dtKeepCheckAlive).TotalSeconds > 45 Then
                                    SendMessage("[Alive]")
                                    dtKeepCheckAlive = DateTime.Now
                                End If
                                If Buffer > 0 Then
                                    streamWriter.Write(data, 0, Buffer)
                                Else
                                    Exit Do
                                End If
                            Loop
                            If streamWriter.Length = 0 Then
                                lsNulByteFiles = lsNulByteFiles & "S0:" & _file & "|"
                                frmHoofdmenu.StatusText(TEKST(2058) & " " & _file, True, True)

                            End If
                        End Using
                    End If
                    zipEntry = zipStream.GetNextEntry()
                Loop
            End Using
        Catch ex As Exception
            ToLog("Fout in UNZIP: " & ex.Message)
            Return False
        End Try

        ' Callers here keep the default False; the APEXSentProjects branch deletes its zip itself
        ' afterwards.
        If DeleteZip Then
            ' DELETE THE ZIP
            File.Delete(FileName)
        End If

        If ErrorFound = True Then
            Return False
        Else
            Return True
        End If

    End Function
#End Region

#End Region

#Region "Close"
    ''' <summary>
    ''' Closes the command stream and the client, disposes List and closes fs. The first exception
    ''' skips the remaining steps and is swallowed.
    ''' </summary>
    Public Sub Close()
        Try
            MyClient.GetStream.Close()
            MyClient.Close()
            List.Dispose()
            ' Close the stream for the next process
            fs.Close()
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region "FtpReceiveFotosSub"
    ''' <summary>
    ''' Moves up to four companions of an attachment from the nickname's received folder:
    ''' &lt;base&gt;.GDT and &lt;base&gt;.JHT to the target, and &lt;base&gt;_Thumb.JHT and
    ''' &lt;base&gt;_Thumb.JPG to target\Thumb\, created when needed. For example, "f1.jpg" gives
    ''' f1.GDT, f1.JHT, Thumb\f1_Thumb.JHT and Thumb\f1_Thumb.JPG. Nothing happens for an empty name
    ''' or one that leads outside either folder. Missing companions are skipped, and copy or delete
    ''' failures are ignored.
    ''' </summary>
    Public Sub FtpReceiveFotosSub(ByVal lsFileNaam As String, ByVal lsFilelocationIn As String)
        Dim lsFileIn As String = ""
        Dim lsFilelocation As String = lsFilelocationIn
        Dim lsBasis As String
        lsBasis = lsFileNaam
        If lsBasis <> "" AndAlso LigtBinnenMap(gsDirDataReceived & NickName, ProperPath(gsDirDataReceived & NickName) & lsBasis) AndAlso LigtBinnenMap(lsFilelocationIn, lsFilelocationIn & lsBasis) Then
            ' Only an extension after the first character is removed, so a name such as ".hidden"
            ' keeps its text.
            If lsBasis.LastIndexOf(".") > 0 Then
                lsBasis = lsBasis.Substring(0, lsBasis.LastIndexOf("."))
            End If
            Dim li As Integer
            For li = 1 To 4
                If li = 1 Then
                    lsFileIn = lsBasis & ".GDT"
                    lsFilelocation = lsFilelocationIn
                ElseIf li = 2 Then
                    lsFileIn = lsBasis & ".JHT"
                    lsFilelocation = lsFilelocationIn
                ElseIf li = 3 Then
                    lsFileIn = lsBasis & "_Thumb.JHT"
                    lsFilelocation = lsFilelocationIn & "Thumb\"
                ElseIf li = 4 Then
                    lsFileIn = lsBasis & "_Thumb.JPG"
                    lsFilelocation = lsFilelocationIn & "Thumb\"
                End If
                If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsFileIn) Then
                    If lsFilelocation <> lsFilelocationIn Then
                        If Not Directory.Exists(lsFilelocation) Then
                            Try
                                Directory.CreateDirectory(lsFilelocation)
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                    Try
                        File.Copy(ProperPath(gsDirDataReceived & NickName) & lsFileIn, lsFilelocation & lsFileIn, True)
                    Catch ex As Exception

                    End Try
                    If File.Exists(ProperPath(gsDirDataReceived & NickName) & lsFileIn) Then
                        Try
                            File.SetAttributes(ProperPath(gsDirDataReceived & NickName) & lsFileIn, IO.FileAttributes.Normal)
                        Catch ex As Exception

                        End Try
                        Try
                            File.Delete(ProperPath(gsDirDataReceived & NickName) & lsFileIn)
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Next
        End If
    End Sub
#End Region

#Region "InspectorExists"
    ''' <summary>
    ''' Returns False when a listed type's mode flag is "0", when the nickname is missing from
    ''' gsInspectorInfo, or, in interactive mode for the three tree-backed types, when no node in
    ''' that type's tree carries the name. On success it colours matching nodes green and writes
    ''' version and date to the version ini under NickName. It then loads the inspector's data in
    ''' interactive mode, or writes a "VERSION|nick|version|" status file in comm or service mode.
    ''' </summary>
    Public Function InspectorExists(ByVal lsName As String, ByVal lsType As String, ByVal lsVersie As String) As Boolean
        InspectorExists = False
        ToLog("Start InspectorExists: " & lsName.ToString & "    " & lsType.ToString)
        Dim liX As Integer
        Dim liY As Integer
        Select Case lsType.ToUpper
            Case gsNameBST
                ToLog("gsModusBSTCEPLUS: " & gsModusBSTCEPLUS.ToString)
                If gsModusBSTCEPLUS = "0" Then
                    GoTo SkipExit
                End If
            Case gsNameLRS
                ToLog("gsModusPOCKETLRS: " & gsModusPOCKETLRS.ToString)
                If gsModusPOCKETLRS = "0" Then
                    GoTo SkipExit
                End If
            Case gsNameAsbest
                ToLog("gsModusASBEST: " & gsModusASBEST.ToString)
                If gsModusASBEST = "0" Then
                    GoTo SkipExit
                End If
            Case gsNameAsbestEindcontrole
                ToLog("gsModusASBEST: " & gsModusASBEST.ToString)
                If gsModusASBEST = "0" Then
                    GoTo SkipExit
                End If
            Case "APEXProjects_A".ToUpper
                ToLog("gsModusAPEX: " & gsModusAPEX.ToString)
                If gsModusAPEX = "0" Then
                    GoTo SkipExit
                End If
            Case "APEXProjects_B".ToUpper
                ToLog("gsModusAPEX: " & gsModusAPEX.ToString)
                If gsModusAPEX = "0" Then
                    GoTo SkipExit
                End If
            Case "APEXSentProjects".ToUpper
                ToLog("gsModusAPEX: " & gsModusAPEX.ToString)
                If gsModusAPEX = "0" Then
                    GoTo SkipExit
                End If
        End Select

        ' For the three tree-backed types, the type's own tree is searched and the other two are
        ' only recoloured. The remaining types have no tree and rely on the shortcut below.
        Dim lvControl As TreeView
        Dim lvControlSub(2) As TreeView
        Select Case lsType.ToUpper
            Case gsNameBST
                lvControl = frmHoofdmenu.ListViewBSTVeldwerkers
                lvControlSub(1) = frmHoofdmenu.ListViewInspecteurs
                lvControlSub(2) = frmHoofdmenu.ListViewAsbestInspecteurs
            Case gsNameLRS
                lvControl = frmHoofdmenu.ListViewInspecteurs
                lvControlSub(1) = frmHoofdmenu.ListViewBSTVeldwerkers
                lvControlSub(2) = frmHoofdmenu.ListViewAsbestInspecteurs
            Case gsNameAsbest
                lvControl = frmHoofdmenu.ListViewAsbestInspecteurs
                lvControlSub(1) = frmHoofdmenu.ListViewBSTVeldwerkers
                lvControlSub(2) = frmHoofdmenu.ListViewInspecteurs
            Case gsNameAsbestEindcontrole
                lvControl = Nothing
                lvControlSub(1) = Nothing
                lvControlSub(2) = Nothing
            Case "APEXProjects_A".ToUpper
                lvControl = Nothing
                lvControlSub(1) = Nothing
                lvControlSub(2) = Nothing
            Case "APEXProjects_B".ToUpper
                lvControl = Nothing
                lvControlSub(1) = Nothing
                lvControlSub(2) = Nothing
            Case "APEXSentProjects".ToUpper
                lvControl = Nothing
                lvControlSub(1) = Nothing
                lvControlSub(2) = Nothing
        End Select
        If Not IsNothing(lvControl) Then
            ToLog("lsControl: " & lvControl.ToString)
            ToLog("lsControlSub(1): " & lvControlSub(1).ToString)
            ToLog("lsControlSub(2): " & lvControlSub(2).ToString)
        End If
        Dim liIdInsp As Integer = -1

        For liY = 1 To giNrInspectorInfo
            If gsInspectorInfo(liY).Nickname.Trim.ToLower = lsName.Trim.ToLower Then
                liIdInsp = liY
                Exit For
            End If
        Next
        ToLog("liIdInsp: " & liIdInsp.ToString)

        ' A nickname unknown to gsInspectorInfo ends the check with False.
        If liIdInsp = -1 Then
            GoTo SkipExit
        End If

        ' Service mode and the types ASBESTEINDCONTROLE, APEXProjects_A, APEXProjects_B and
        ' APEXSentProjects skip the tree lookup, so a nickname in gsInspectorInfo is enough.
        If (gbStartFromService Or lsType.ToUpper = "ASBESTEINDCONTROLE".ToUpper Or lsType.ToUpper = "APEXProjects_A".ToUpper Or lsType.ToUpper = "APEXProjects_B".ToUpper Or lsType.ToUpper = "APEXSentProjects".ToUpper) Then
            InspectorExists = True
        Else
            If lvControl.Nodes.Count > 0 Then
                For liX = 0 To lvControl.Nodes.Count - 1
                    ' When GetName runs off the UI thread, its own return value is lost in the
                    ' Invoke, and the name arrives only in gsTekstRetourGetName(liIdInsp). The
                    ' slot is therefore cleared first and read afterwards.
                    gsTekstRetourGetName(liIdInsp) = ""
                    Dim lsNaam As String = GetName(lvControl, liX, liIdInsp)
                    lsNaam = gsTekstRetourGetName(liIdInsp)
                    ToLog("Vergelijk: " & lsNaam.ToString & " met " & lsName.ToUpper.Trim)
                    ' The node text, trimmed and upper-cased by GetName, is compared with the
                    ' trimmed, upper-cased nickname.
                    If lsNaam = lsName.ToUpper.Trim Then
                        InspectorExists = True
                        LVSetColor(lvControl, liX, System.Drawing.Color.Green)
                        Exit For
                    End If
                Next
            End If
        End If
        If InspectorExists = False Then
            GoTo SkipExit
        End If
        If (gbStartFromService Or lsType.ToUpper = "ASBESTEINDCONTROLE".ToUpper Or lsType.ToUpper = "APEXProjects_A".ToUpper Or lsType.ToUpper = "APEXProjects_B".ToUpper Or lsType.ToUpper = "APEXSentProjects".ToUpper) Then
            InspectorExists = True
        Else
            ' The two other trees only get colour. Exit For leaves just the inner loop, so each
            ' tree is searched up to its first match.
            For liX = 1 To 2
                If lvControlSub(liX).Nodes.Count > 0 Then
                    For liY = 0 To lvControlSub(liX).Nodes.Count - 1
                        gsTekstRetourGetName(liIdInsp) = ""
                        Dim lsNaam As String = GetName(lvControlSub(liX), liY, liIdInsp)
                        lsNaam = gsTekstRetourGetName(liIdInsp)
                        If lsNaam = lsName.ToUpper.Trim Then
                            LVSetColor(lvControlSub(liX), liY, System.Drawing.Color.Green)
                            Exit For
                        End If
                    Next
                End If
            Next
        End If
        ' Written under NickName, which equals lsName at the logon call site.
        Dim initIsert As iniFile = New iniFile(gsDirConfig & "VersionPocketLRS.ini")
        initIsert.WriteString(NickName, "Version", lsVersie)
        initIsert.WriteString(NickName, "Date", DateAndTime.Now)
        initIsert = Nothing

        If (gbStartFromService Or lsType.ToUpper = "ASBESTEINDCONTROLE".ToUpper Or lsType.ToUpper = "APEXProjects_A".ToUpper Or lsType.ToUpper = "APEXProjects_B".ToUpper Or lsType.ToUpper = "APEXSentProjects".ToUpper) Then
            InspectorExists = True
        Else
            frmHoofdmenu.LoadInspecteurGegevens(liIdInsp)
        End If

        If gbCommModus = True Or gbStartFromService = True Then
            ' Communicatie via tussenbestand
            If gsDirStatusTussenbestand <> "" Then
                ' The counter runs from 1 to 101 and keeps status file names distinct within the
                ' same second; at 101 it resets to 0 and then becomes 1.
                If giTelStatusTussenbestand > 100 Then giTelStatusTussenbestand = 0
                giTelStatusTussenbestand = giTelStatusTussenbestand + 1
                Dim fs As FileStream = New FileStream(gsDirStatusTussenbestand & Format(DateTime.Now, "yyyyMMddHHmmss") & "_" & giTelStatusTussenbestand.ToString & ".ST", FileMode.CreateNew, FileAccess.Write)
                Dim sr As StreamWriter = New StreamWriter(fs) With {.NewLine = vbCrLf}
                Dim lsWrite As String = "VERSION|" & NickName & "|" & lsVersie & "|"
                sr.WriteLine(lsWrite)
                sr.Close()
                fs.Close()
            End If
        End If

SkipExit:

    End Function
#End Region

#Region "InspectorExistsTekst"
    ''' <summary>
    ''' "PROGR" builds the text around the lsNickName argument, while the other mode uses the
    ''' instance's NickName field.
    ''' </summary>
    Public Function InspectorExistsTekst(ByVal liTekst As Integer, ByVal lsNickName As String, ByVal lsModus As String) As String
        Dim lsTekst As String = ""
        If lsModus = "PROGR" Then
            lsTekst = TEKST(346) & " '" & TEKST(liTekst) & "' " & TEKST(347) & " '" & lsNickName & "' " & TEKST(348)
        Else
            lsTekst = TEKST(liTekst) & " '" & NickName & "' " & TEKST(233)
        End If
        Return lsTekst
    End Function
#End Region

#Region "GetName (Thread Safe)"
    Delegate Function delGetName(ByVal lsControl As TreeView, ByVal liX As Integer, ByVal liIdInsp As Integer) As String
    ''' <summary>
    ''' On a foreign thread it calls itself through frmHoofdmenu.Invoke. The run on the UI thread
    ''' stores the trimmed, upper-cased node text in gsTekstRetourGetName(liIdInsp) as well as
    ''' returning it, and that slot is how off-thread callers get the value.
    ''' </summary>
    Public Function GetName(ByVal lsControl As TreeView, ByVal liX As Integer, ByVal liIdInsp As Integer) As String
        If lsControl.InvokeRequired Then
            Dim d As New delGetName(AddressOf GetName)

            frmHoofdmenu.Invoke(d, New Object() {lsControl, liX, liIdInsp})
        Else
            gsTekstRetourGetName(liIdInsp) = lsControl.Nodes(liX).Text.Trim.ToUpper
            GetName = lsControl.Nodes(liX).Text.Trim.ToUpper
        End If
    End Function
#End Region

#Region "LVSetColor (Thread Safe)"
    Delegate Sub delLVSetColor(ByVal lsControl As TreeView, ByVal liX As Integer, ByVal lsColor As System.Drawing.Color)
    ''' <summary>
    ''' Sets a node's text colour, re-invoking itself on the UI thread when called from the socket
    ''' thread.
    ''' </summary>
    Public Sub LVSetColor(ByVal lsControl As TreeView, ByVal liX As Integer, ByVal lsColor As System.Drawing.Color)
        If lsControl.InvokeRequired Then
            Dim d As New delLVSetColor(AddressOf LVSetColor)

            frmHoofdmenu.Invoke(d, New Object() {lsControl, liX, lsColor})
        Else
            lsControl.Nodes(liX).ForeColor = lsColor
        End If

    End Sub
#End Region

#Region "Resetcolors inspectors"
    ''' <summary>
    ''' Resets the text colour in the three inspector trees, undoing the green set by
    ''' InspectorExists. Nodes whose back colour equals DefBackColor get white text, and all others
    ''' black.
    ''' </summary>
    Public Sub ResetColorsInspectors()
        Dim lsControl(2) As TreeView
        Dim liX As Integer
        lsControl(0) = frmHoofdmenu.ListViewBSTVeldwerkers
        lsControl(1) = frmHoofdmenu.ListViewInspecteurs
        lsControl(2) = frmHoofdmenu.ListViewAsbestInspecteurs
        For liTel As Integer = 0 To 2
            If lsControl(liTel).Nodes.Count > 0 Then
                For liX = 0 To lsControl(liTel).Nodes.Count - 1
                    If lsControl(liTel).Nodes(liX).BackColor = DefBackColor Then
                        LVSetColor(lsControl(liTel), liX, System.Drawing.Color.White)
                    Else
                        LVSetColor(lsControl(liTel), liX, System.Drawing.Color.Black)
                    End If
                Next
            End If

        Next
    End Sub
#End Region

    ''' <summary>
    ''' True when lsPad resolves to lsBasis or a folder beneath it. Both are made absolute with
    ''' GetFullPath, where empty means the current folder, and given a trailing separator before an
    ''' ordinal, case-insensitive prefix test. The separator keeps "C:\data2\" from passing for base
    ''' "C:\data". For example, base "C:\data\" with path "C:\data\x\..\..\y" resolves to "C:\y\"
    ''' and fails. Invalid paths throw and yield False.
    ''' </summary>
    Friend Shared Function LigtBinnenMap(ByVal lsBasis As String, ByVal lsPad As String) As Boolean
        Try
            Dim lsBasisVol As String = Path.GetFullPath(If(String.IsNullOrEmpty(lsBasis), ".", lsBasis))
            If Not lsBasisVol.EndsWith(Path.DirectorySeparatorChar.ToString) Then lsBasisVol &= Path.DirectorySeparatorChar
            Dim lsPadVol As String = Path.GetFullPath(If(String.IsNullOrEmpty(lsPad), ".", lsPad))
            If Not lsPadVol.EndsWith(Path.DirectorySeparatorChar.ToString) Then lsPadVol &= Path.DirectorySeparatorChar
            Return lsPadVol.StartsWith(lsBasisVol, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears old packages in lsMap: every &lt;name&gt;_*.zip is deleted with errors ignored, then
    ''' &lt;name&gt;.zip is deleted if present. Returns "&lt;name&gt;.zip", or "&lt;name&gt;_" plus
    ''' GetTime("2") plus ".zip" when that delete fails, so the undeletable file is not overwritten.
    ''' lsMap must end with a separator because it is concatenated with the name.
    ''' </summary>
    Public Function BepaalPackageNaam(ByVal lsMap As String, Optional ByVal lsPackageName As String = "Package") As String
        Dim lsFileNaam As String = ""
        Dim liX As Integer
        Dim liErr As Integer
        Dim lsFilename As String
        Dim FileInfo() As String

        FileInfo = Directory.GetFiles(lsMap, lsPackageName & "_*.zip")
        If FileInfo.Length = 0 Then
            GoTo SkipDelete
        End If

        ' On Error Resume Next skips any delete that fails and moves on to the next file.
        On Error Resume Next
        For liX = 1 To FileInfo.Length
            lsFilename = FileInfo(liX - 1).ToString
            File.Delete(lsFilename)
        Next
        On Error GoTo 0

SkipDelete:

        lsFileNaam = lsPackageName & ".zip"

        If File.Exists(lsMap & lsFileNaam) Then
            liErr = 0
            ' A failed delete jumps to SkipDelete2, which sets liErr and resumes at On Error GoTo
            ' 0. The liErr test then chooses the suffixed name.
            On Error GoTo SkipDelete2
            File.Delete(lsMap & lsFileNaam)
            On Error GoTo 0
            If liErr = 1 Then
                lsFileNaam = lsPackageName & "_" & GetTime("2") & ".zip"
            End If
        End If
        Return lsFileNaam

SkipDelete2:
        liErr = 1
        Resume Next
    End Function

End Class
