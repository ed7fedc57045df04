''' <summary>
''' Checks DeEncryptFile's results: "ENCRYPT" rewrites the file in place and returns "0", "DECRYPT"
''' writes the plain text to a .TMP beside it, and a missing file returns "1".
''' </summary>
Public Class CryptoTextTests
    <Fact>
    Public Sub DeEncryptFileEncryptsInPlaceAndDecryptsToTmp()
        Dim lsFile As String = Path.Combine(Path.GetTempPath(), "ronde_" & Guid.NewGuid.ToString("N") & ".ISP")
        File.WriteAllText(lsFile, "1|R-17|Ronde|" & vbCrLf)

        Assert.Equal("0", DeEncryptFile(lsFile, "ENCRYPT"))
        Assert.NotEqual("1|R-17|Ronde|" & vbCrLf, File.ReadAllText(lsFile))
        Assert.False(File.Exists(Path.ChangeExtension(lsFile, "TMP")))

        Assert.Equal("0", DeEncryptFile(lsFile, "DECRYPT"))
        Assert.Equal("1|R-17|Ronde|" & vbCrLf, File.ReadAllText(Path.ChangeExtension(lsFile, "TMP")))
    End Sub

    <Fact>
    Public Sub AMissingFileGivesOne()
        Assert.Equal("1", DeEncryptFile(Path.Combine(Path.GetTempPath(), "ontbreekt.ISP"), "DECRYPT"))
    End Sub
End Class
