Imports System.Net, System.Net.Sockets
Imports System.Threading
Public Class PPC

    ''' <summary>
    ''' Shared, so Busy reads and writes one flag for every instance.
    ''' </summary>
    Public Shared lbBusy As Boolean

    Public ThreadLoop As Thread
    Dim Listener As TcpListener
    Public NewClient As TcpClient

    Property Busy() As Boolean
        Get
            Busy = lbBusy
        End Get
        Set(ByVal myValue As Boolean)
            lbBusy = myValue

        End Set
    End Property


    Public Sub New()
        Me.ThreadLoop = New Thread(AddressOf Me.PPCProcessLoop)
        ThreadLoop.Priority = ThreadPriority.Normal
        Me.ThreadLoop.Start()
    End Sub

    Public Sub StartPPC()

        Dim liErr As Integer

        liErr = 0
        ' ERRHAND sets liErr to 1 and resumes at the next line, so each guarded statement reports
        ' failure through liErr.
        On Error GoTo ERRHAND
        Listener = New TcpListener(IPAddress.Parse(gsMyIp), gsPPCPort)
        On Error GoTo 0
        If liErr = 1 Then

            Dim lIPHostEntry As IPHostEntry = Dns.GetHostEntry(gsMyIp)
            Dim lIPAddress() As IPAddress = lIPHostEntry.AddressList
            Dim liCnt As Integer
            Dim lsip As String
            Dim lbGood As Boolean
            For liCnt = 1 To lIPAddress.Length
                lsip = lIPAddress(liCnt - 1).ToString
                'check op IPV6 adressen, hier crashed de socket bij!
                '(::1 == localhost in IPV6?!). Deze ook maar direct uitsluiten
                Dim p As Integer
                lbGood = True
                ' Addresses in compressed IPv6 form, ::1 included, are skipped.
                p = lsip.IndexOf("::")
                If p > -1 Then
                    lbGood = False
                End If

                If lbGood = True Then
                    'check of de listener geopend kan worden op dit adres
                    liErr = 0
                    On Error GoTo ERRHAND
                    ' The listener is started here so an address that cannot be bound is skipped;
                    ' the later Start does nothing for a listener that is already active.
                    Listener = New TcpListener(IPAddress.Parse(lsip), gsPPCPort)
                    Listener.Start()
                    On Error GoTo 0
                    If liErr = 0 Then
                        'juiste gevonden, neem deze en lees verder
                        gsMyIp = lsip
                        Exit For
                    End If
                End If
            Next
        End If

        liErr = 0
        On Error GoTo ERRHAND
        ' If no address was accepted, Listener was not assigned here and Start fails into the
        ' report below.
        Listener.Start()
        On Error GoTo 0
        If liErr = 1 Then
            ' As a service the failure is logged; only at startup is it also written to the
            ' database and event log and the program ended. Otherwise the user is told.
            If gbStartFromService = True Then
                ToLog("Er is geen communicatie mogelijk omdat de listener op de geconfigueerde IP en poort " & gsMyIp & " en " & gsPPCPort & " niet geopend kan worden! Programma wordt gesloten.")
                If gbAtStartUp = True Then
                    Call LogToDBdirect("RALVORIA Server Service", "1", "1", "Foutmelding door RALVORIA Server Service: IP adres niet beschikbaar bij opstarten", "Het gebruikte IP-adres " & gsMyIp & " is niet beschikbaar tijdens het opstarten van RALVORIA Server Service! Applicatie wordt niet gestart.", gsLogPermission)
                    EventLog.WriteEntry(Application.ProductName, "RALVORIA Server: IP adres niet beschikbaar: " & gsMyIp & ", programma wordt niet gestart! Controleer beschikbaarheid en probeer opnieuw", EventLogEntryType.Error)
                    EndApp()
                End If
            Else
                Algemeen.frmHoofdmenu.StatusText(TEKST(344), False, True)
                MessageBox.Show(TEKST(345), gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub

        End If

        Listener.BeginAcceptTcpClient(New AsyncCallback(AddressOf AcceptPPC), Listener)

        Exit Sub

ERRHAND:
        liErr = 1
        Resume Next


    End Sub

    ''' <summary>
    ''' Runs on a pool thread per connection and re-issues the accept to keep listening. Once
    ''' EndPPC has stopped the listener, the exception is swallowed and the chain ends.
    ''' </summary>
    Public Sub AcceptPPC(ByVal ar As IAsyncResult)

        Try
            Dim loListener As TcpListener = CType(ar.AsyncState, TcpListener)
            ' Each connection replaces NewClient; only the latest is kept.
            NewClient = loListener.EndAcceptTcpClient(ar)
            Dim s As String = NewClient.Client.RemoteEndPoint.ToString

            ToLog("Verzoek ontvangen door Listener! IP=" & s)

        Catch ex As ObjectDisposedException
            Exit Sub
        Catch
        End Try

        Try
            Listener.BeginAcceptTcpClient(New AsyncCallback(AddressOf AcceptPPC), Listener)
        Catch
        End Try

    End Sub

    Public Sub EndPPC()
        Try
            Listener.Stop()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub PPCProcessLoop()

    End Sub

End Class
