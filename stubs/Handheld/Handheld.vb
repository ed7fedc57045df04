' Stand-in for an inspector's handheld device (the Pocket LRS, BST and asbestos apps), which can't
' be had here. It plays one device against the server's TCP protocol: it connects from 127.0.0.2
' to the server on 127.0.0.1, logs on, and then
'   fetch <folder>   asks for its package, unpacks it into <folder>, decrypts the .ISP/.ISH files
'                    (CryptoText, the program's key) and confirms each project and the end;
'   push <file>...   sends the files as one result zip over the data port;
'   ping             asks the server who it is.
' Usage: Handheld [-server host:port] <nick> <type> fetch <folder> | push <file>... | ping
' It prints every message the server sends.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip

Module Handheld
    Private msServer As String = "127.0.0.1"
    Private miPoort As Integer = 1130
    Private miDataPoort As Integer = 1121
    Private moClient As TcpClient
    Private ReadOnly moOntvangen As New Queue(Of String)

    Function Main(ByVal args() As String) As Integer
        Dim loArgs As New List(Of String)(args)
        If loArgs.Count > 1 AndAlso loArgs(0) = "-server" Then
            msServer = loArgs(1).Split(":"c)(0)
            miPoort = CInt(loArgs(1).Split(":"c)(1))
            loArgs.RemoveRange(0, 2)
        End If
        If loArgs.Count < 3 Then
            Console.WriteLine("Usage: Handheld [-server host:port] <nick> <type> fetch <folder> | push <file>... | ping")
            Return 2
        End If
        Dim lsNick As String = loArgs(0), lsType As String = loArgs(1)
        moClient = New TcpClient(New IPEndPoint(IPAddress.Parse("127.0.0.2"), 0))
        moClient.Connect(msServer, miPoort)
        Try
            If loArgs(2) = "ping" Then
                Stuur("[Ping]")
                Wacht("[Pinged]")
                Return 0
            End If
            Stuur("[NickName]" & lsNick & "|" & lsType & "|1.0|1|0|")
            Dim lsAntwoord As String = Wacht("[ACCEPTED]", "[NOTACCEPTED]")
            If lsAntwoord.StartsWith("[NOTACCEPTED]") Then Return 1
            If lsAntwoord.TrimEnd("|"c).Length > 10 Then miDataPoort = CInt(lsAntwoord.Substring(10).TrimEnd("|"c))
            If loArgs(2) = "fetch" Then
                Haal(lsNick, lsType, loArgs(3))
            ElseIf loArgs(2) = "push" Then
                Stuur_Resultaten(lsNick, loArgs.GetRange(3, loArgs.Count - 3))
            End If
            Return 0
        Finally
            moClient.Close()
        End Try
    End Function

    Private Sub Haal(ByVal lsNick As String, ByVal lsType As String, ByVal lsMap As String)
        Stuur("[SendFilesType]" & lsNick & "|" & lsType)
        Dim lsAntwoord As String = Wacht("[PushFile]", "[NODATA]")
        If lsAntwoord.StartsWith("[NODATA]") Then Exit Sub
        Dim liLengte As Long = CLng(lsAntwoord.Trim.Split("|"c)(1))
        Dim lsZip As String = Path.Combine(lsMap, lsAntwoord.Substring(10).Split("|"c)(0))
        Directory.CreateDirectory(lsMap)
        Using loData As TcpClient = Verbind(), loStream As NetworkStream = loData.GetStream(), loFile As FileStream = File.Create(lsZip)
            loStream.CopyTo(loFile)
        End Using
        If New FileInfo(lsZip).Length <> liLengte Then Throw New IOException("Package is " & New FileInfo(lsZip).Length & " bytes, announced " & liLengte)

        Dim loProjecten As New List(Of String)
        Using loZip As New ZipFile(lsZip)
            For Each loEntry As ZipEntry In loZip
                ' Entries carry the server's own path (or SUB#id#path): keep the name only.
                Dim lsNaam As String = loEntry.Name.Substring(Math.Max(loEntry.Name.LastIndexOf("\"c), loEntry.Name.LastIndexOf("/"c)) + 1)
                Dim lsDoel As String = Path.Combine(lsMap, lsNaam)
                Using loIn As Stream = loZip.GetInputStream(loEntry), loUit As FileStream = File.Create(lsDoel)
                    loIn.CopyTo(loUit)
                End Using
                Console.WriteLine("Unpacked " & lsNaam)
                Dim lsExt As String = Path.GetExtension(lsNaam).ToUpper
                If lsExt = ".ISP" Or lsExt = ".ISH" Then
                    Dim loEncoder As New CryptoText.EncoderClass
                    loEncoder.DecryptFile("<ENCRYPTION_KEY>", lsDoel, lsDoel & ".txt")
                    Console.WriteLine("  " & File.ReadAllLines(lsDoel & ".txt")(0))
                End If
                ' A device names its files by its own (Windows) path.
                If {".ISP", ".BST", ".ASB", ".ECB", ".XML"}.Contains(lsExt) Then loProjecten.Add(lsDoel.Replace("/", "\"))
            Next
        End Using
        For Each lsProject As String In loProjecten
            Stuur("[Received]" & lsNick & "|" & lsProject & "|" & lsType & "||" & vbCrLf)
        Next
        Stuur("[EndReceive]" & lsNick & vbCrLf)
    End Sub

    Private Sub Stuur_Resultaten(ByVal lsNick As String, ByVal lsFiles As List(Of String))
        Dim lsZip As String = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(lsFiles(0)) & ".zip")
        Using loZip As New ZipOutputStream(File.Create(lsZip))
            For Each lsFile As String In lsFiles
                loZip.PutNextEntry(New ZipEntry(Path.GetFileName(lsFile)))
                Dim lbData As Byte() = File.ReadAllBytes(lsFile)
                loZip.Write(lbData, 0, lbData.Length)
            Next
        End Using
        Dim lbZip As Byte() = File.ReadAllBytes(lsZip)
        Stuur("[PushFile]" & Path.GetFileName(lsZip) & "|" & lbZip.Length & "|" & lsNick)
        Wacht("[FTPstart]")
        Using loData As TcpClient = Verbind()
            loData.GetStream().Write(lbZip, 0, lbZip.Length)
        End Using
        Wacht("[FtpOk]")
        File.Delete(lsZip)
    End Sub

    ''' <summary>The server opens its data port only after it announced the transfer, so this retries.</summary>
    Private Function Verbind() As TcpClient
        For liPoging As Integer = 1 To 50
            Try
                Dim loData As New TcpClient(New IPEndPoint(IPAddress.Parse("127.0.0.2"), 0))
                loData.Connect(msServer, miDataPoort)
                Return loData
            Catch ex As SocketException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Throw New IOException("No data port " & miDataPoort)
    End Function

    Private Sub Stuur(ByVal lsBericht As String)
        Console.WriteLine("> " & lsBericht.TrimEnd())
        Dim lbData As Byte() = Encoding.ASCII.GetBytes(lsBericht)
        moClient.GetStream().Write(lbData, 0, lbData.Length)
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>Reads server messages (split on "[", [Alive] skipped) until one starts with a tag given.</summary>
    Private Function Wacht(ParamArray lsTags() As String) As String
        Dim lbBuffer(65535) As Byte
        moClient.ReceiveTimeout = 90000
        Do
            Do While moOntvangen.Count > 0
                Dim lsBericht As String = moOntvangen.Dequeue()
                Console.WriteLine("< " & lsBericht.TrimEnd())
                If lsTags.Any(Function(t) lsBericht.StartsWith(t)) Then Return lsBericht
            Loop
            Dim liGelezen As Integer = moClient.GetStream().Read(lbBuffer, 0, lbBuffer.Length)
            If liGelezen = 0 Then Throw New IOException("The server closed the connection")
            For Each lsDeel As String In Encoding.ASCII.GetString(lbBuffer, 0, liGelezen).Split("["c)
                If lsDeel <> "" And lsDeel <> "Alive]" Then moOntvangen.Enqueue("[" & lsDeel)
            Next
        Loop
    End Function
End Module
