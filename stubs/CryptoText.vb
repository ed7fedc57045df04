' Stand-in for the CryptoText COM file encoder (Interop.CryptoText.dll), which is Windows COM and
' absent here. It holds only what DeEncryptFile calls. The program always selects the low,
' RC4-based encryption (HighEncryption = False), so that is what this does: the file's bytes
' are run through RC4 with the key's bytes. The same call decrypts, so a file written by one side
' reads on the other. The high (AES) mode is not used by the program and is refused.
Namespace Global.CryptoText
    Public Enum AlgorithmEnum
        enAES_V2 = 1
    End Enum

    Public Interface Encoder
        Property HighEncryption As Boolean
        Property Algorithm As AlgorithmEnum
        Function EncryptFile(ByVal key As String, ByVal inFile As String, ByVal outFile As String) As String
        Function DecryptFile(ByVal key As String, ByVal inFile As String, ByVal outFile As String) As String
    End Interface

    Public Class EncoderClass
        Implements Encoder

        Public Property HighEncryption As Boolean Implements Encoder.HighEncryption
        Public Property Algorithm As AlgorithmEnum Implements Encoder.Algorithm

        Public Function EncryptFile(ByVal key As String, ByVal inFile As String, ByVal outFile As String) As String Implements Encoder.EncryptFile
            Return Rc4File(key, inFile, outFile)
        End Function

        Public Function DecryptFile(ByVal key As String, ByVal inFile As String, ByVal outFile As String) As String Implements Encoder.DecryptFile
            Return Rc4File(key, inFile, outFile)
        End Function

        Private Function Rc4File(ByVal key As String, ByVal inFile As String, ByVal outFile As String) As String
            If HighEncryption Then Throw New NotSupportedException("Only the RC4-based encryption is available")
            If String.IsNullOrEmpty(key) Then Throw New ArgumentException("An empty key is not allowed")
            Dim data As Byte() = IO.File.ReadAllBytes(inFile)
            Dim k As Byte() = System.Text.Encoding.UTF8.GetBytes(key)
            Dim s(255) As Byte
            For i As Integer = 0 To 255
                s(i) = CByte(i)
            Next
            Dim j As Integer = 0
            For i As Integer = 0 To 255
                j = (j + s(i) + k(i Mod k.Length)) And 255
                Dim t As Byte = s(i) : s(i) = s(j) : s(j) = t
            Next
            Dim x As Integer = 0, y As Integer = 0
            For n As Integer = 0 To data.Length - 1
                x = (x + 1) And 255
                y = (y + s(x)) And 255
                Dim t As Byte = s(x) : s(x) = s(y) : s(y) = t
                data(n) = data(n) Xor s((s(x) + CInt(s(y))) And 255)
            Next
            IO.File.WriteAllBytes(outFile, data)
            Return outFile
        End Function
    End Class
End Namespace
