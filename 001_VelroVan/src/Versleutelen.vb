Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class Versleutelen


    Private Function ConvertBytesToString(ByVal bytBytes As Byte()) As String
        'Converteer een array van bytes naar een unicode string..

        Dim x As New System.Text.UnicodeEncoding
        Return x.GetString(bytBytes)
    End Function

    Private Function ConvertStringToBytes(ByVal strString As String) As Byte()
        'Converteer een unicode string naar een byte array.

        Dim x As New System.Text.UnicodeEncoding
        Return x.GetBytes(strString)
    End Function

    Private Function OntsleutelStream(ByVal objEncryptedStream As MemoryStream) As MemoryStream
        ' Ontsleutel een MemoryStream ... met gebruikmaking van de waarden
        ' van de globale variable mbytKey en mbytIV, geïnitialiseerd in de
        ' Sub InitializeKeyEnIV. We gebruiken een gecombineerd MemoryStream/
        ' CryptoStream ontsleutel object, voor optimale prestaties.

        Dim bytDecrypted(objEncryptedStream.Length - 1) As Byte
        Dim objDecryptedStream As New MemoryStream
        Dim objRM As New RijndaelManaged
        Dim objDecrypt As CryptoStream
        Dim iLength As Integer = 0

        With objRM
            .Key = mbytKey
            .IV = mbytIV
        End With

        objDecrypt = New CryptoStream(objEncryptedStream, _
            objRM.CreateDecryptor, CryptoStreamMode.Read)

        With objDecrypt
            iLength = .Read(bytDecrypted, 0, objEncryptedStream.Length)
            .Close()
        End With

        objDecryptedStream.Write(bytDecrypted, 0, iLength)

        Return objDecryptedStream

    End Function

    Public Function OntsleutelTekst(ByVal strVersleuteldeTekst As String) As String
        ' Ontcijfer een versleutelde string en retourneer de resulterende string.
        ' Eerst wordt de versleutelde BASE64-string geconverteerd naar een 
        ' byte-array, die wordt geplaatst in een MemoryStream, waarna de ontcijfer-
        ' routine wordt aangeroepen. Het resultaat wordt dan geconverteerd naar een
        ' unicode string.

        If strVersleuteldeTekst <> "" Then

            Dim tempMemoryStream As MemoryStream
            Dim bytTekst() As Byte
            Dim tempEncryptedStream As MemoryStream

            Try

                bytTekst = Convert.FromBase64String(strVersleuteldeTekst)

                tempEncryptedStream = New MemoryStream(bytTekst)

                tempMemoryStream = OntsleutelStream(tempEncryptedStream)

                Return ConvertBytesToString(tempMemoryStream.ToArray)

            Catch ex As Exception

                Return ""

            End Try
        Else
            Return ""
        End If

    End Function

    Private Function VersleutelStream(ByVal objTekstStream As MemoryStream) As MemoryStream
        'Sleutel een MemoryStream ... met gebruikmaking van
        ' de waarden van de globale variable mbytKey en mbytIV, geïnitialiseerd
        ' in de Sub InitializeKeyEnIV. We gebruiken een gecombineerd MemoryStream/
        ' CryptoStream sleutel object, voor optimale prestaties.

        Dim bytTekst() As Byte = objTekstStream.ToArray
        Dim objEncryptStream As CryptoStream
        Dim objEncryptedStream As New MemoryStream()
        Dim objRM As New RijndaelManaged


        With objRM
            .Key = mbytKey
            .IV = mbytIV
        End With

        objEncryptStream = New CryptoStream(objEncryptedStream, _
                objRM.CreateEncryptor, CryptoStreamMode.Write)

        With objEncryptStream
            .Write(bytTekst, 0, objTekstStream.Length)
            .FlushFinalBlock()
            .Close()
        End With

        Return objEncryptedStream

    End Function

    Public Function VersleutelTekst(ByVal strTekst As String) As String
        ' Sleutel een string en retourneer de resulterende string. Eerst wordt
        ' de tekststring geconverteerd naar een byte-array, die wordt geplaatst
        ' in een Memory Stream, waarna de codeer-routine wordt aangeroepen. 
        ' Het resultaat wordt dan geconverteerd naar een base-64-string.

        If strTekst = "" Then
            Return ""
        Else

            Dim tempEncryptedStream As MemoryStream
            Dim bytTekst() As Byte
            Dim tempMemoryStream As MemoryStream
            bytTekst = ConvertStringToBytes(strTekst)
            tempMemoryStream = New MemoryStream(bytTekst)
            tempEncryptedStream = VersleutelStream(tempMemoryStream)
            Return Convert.ToBase64String(tempEncryptedStream.ToArray)

        End If
    End Function
    Private mbytKey() As Byte
    Private mbytIV() As Byte

    Public Sub InitialiseerKeyEnIV(ByVal strWachtwoord As String)
        'Initialiseer (geheime) variabelen mbytKey en mbytIV, waarin een gehasht
        ' wachtwoord en een statische initialiseerder worden bewaard. 

        Dim objHash As New SHA256Managed
        Const cstrInitVector As String = "abcdefghijklmnop"
        mbytKey = objHash.ComputeHash(ConvertStringToBytes(strWachtwoord))
        mbytIV = Encoding.ASCII.GetBytes(cstrInitVector)

    End Sub
End Class
