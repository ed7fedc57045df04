<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each Fact, so every test writes its own temporary file and the
''' two tests never share one.
''' </summary>
Public Class IniFileTests
    Private ReadOnly msFile As String = Path.Combine(Path.GetTempPath(), "ini_" & Guid.NewGuid.ToString("N") & ".ini")

    <Fact>
    Public Sub ReadsWritesAndDeletesAsAClassicIniFile()
        ' The value "Oud " has spaces around it. The first read asks with other letter case and
        ' still gets "Oud", trimmed.
        File.WriteAllText(msFile, "[General]" & vbCrLf & "Name = Oud " & vbCrLf & vbCrLf & "[TCP/IP]" & vbCrLf & "PPC_port=1130" & vbCrLf)
        Dim ini As New iniFile(msFile)
        Assert.Equal("Oud", ini.GetString("general", "NAME", "x"))
        Assert.Equal(1130, ini.GetInteger("TCP/IP", "PPC_port", 0))
        Assert.Equal("standaard", ini.GetString("General", "Ontbreekt", "standaard"))
        Assert.Equal(7, ini.GetInteger("Geen", "Sectie", 7))
        Assert.Null(ini.GetAppSetting("Log", "Permission", Nothing))

        ini.WriteString("General", "Name", "Nieuw")
        ini.WriteString("General", "Extra", "1")
        ini.WriteInteger("Log", "Count", 3)
        ini.INIDelete("TCP/IP", "PPC_port")

        ' Writing rewrites the whole file. An existing key becomes "Name=Nieuw" without spaces, a
        ' new key goes after the last key of its section, and a new section goes at the end after
        ' a blank line. A deleted key leaves only its section header.
        Assert.Equal("[General]" & vbCrLf & "Name=Nieuw" & vbCrLf & "Extra=1" & vbCrLf & vbCrLf & "[TCP/IP]" & vbCrLf & vbCrLf & "[Log]" & vbCrLf & "Count=3" & vbCrLf, File.ReadAllText(msFile))
        Assert.Equal(0, ini.GetInteger("TCP/IP", "PPC_port", 0))
    End Sub

    <Fact>
    Public Sub ANonNumberGivesTheIntegerDefault()
        File.WriteAllText(msFile, "[Opmaak]" & vbCrLf & "OpmaakRegelCnt=abc" & vbCrLf)
        Assert.Equal(4, New iniFile(msFile).GetInteger("Opmaak", "OpmaakRegelCnt", 4))
    End Sub
End Class
