' Stand-in for Credo2CRE.exe, the outside Windows tool that turns the Credo equipment data into the
' .CRE files of the Credo data folder; it can't be had here. RALVORIA Server starts it from its
' program folder with the configuration folder as its argument ("CRE aanmaken"). This one reads the
' equipment from Credo2CRE.ini in that folder, section [Objecten], one line
' "number|description|information|order number|" per key, and writes each as <number>.CRE into
' [Directories] CredoEquipmentData of VelroVan.ini, where the program's watcher picks it up.
Imports System.IO

Module Credo2CRE
    Function Main(ByVal args() As String) As Integer
        Dim lsConfig As String = String.Join(" ", args).Trim.Replace("\", "/")
        Dim lsDoel As String = Sectie(Path.Combine(lsConfig, "VelroVan.ini"), "Directories").FirstOrDefault(Function(r) r.Key = "CredoEquipmentData").Value
        If lsDoel = "" OrElse Not Directory.Exists(lsDoel.Replace("\", "/")) Then
            Console.WriteLine("Credo2CRE: no CredoEquipmentData folder in " & lsConfig & "VelroVan.ini")
            Return 1
        End If
        For Each loObject As KeyValuePair(Of String, String) In Sectie(Path.Combine(lsConfig, "Credo2CRE.ini"), "Objecten")
            Dim lsNummer As String = loObject.Value.Split("|"c)(0).Trim
            If lsNummer = "" Or lsNummer.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 Then Continue For
            Dim lsFile As String = Path.Combine(lsDoel.Replace("\", "/"), lsNummer & ".CRE")
            File.WriteAllText(lsFile, loObject.Value & vbCrLf)
            Console.WriteLine(lsFile)
        Next
        Return 0
    End Function

    ''' <summary>The key=value lines of one section of an ini file.</summary>
    Private Function Sectie(ByVal lsFile As String, ByVal lsSectie As String) As List(Of KeyValuePair(Of String, String))
        Sectie = New List(Of KeyValuePair(Of String, String))
        If Not File.Exists(lsFile) Then Exit Function
        Dim lbIn As Boolean = False
        For Each lsRegel As String In File.ReadAllLines(lsFile)
            lsRegel = lsRegel.Trim
            If lsRegel.StartsWith("[") Then
                lbIn = String.Equals(lsRegel, "[" & lsSectie & "]", StringComparison.OrdinalIgnoreCase)
            ElseIf lbIn And lsRegel.Contains("=") Then
                Sectie.Add(New KeyValuePair(Of String, String)(lsRegel.Substring(0, lsRegel.IndexOf("=")).Trim, lsRegel.Substring(lsRegel.IndexOf("=") + 1).Trim))
            End If
        Next
    End Function
End Module
