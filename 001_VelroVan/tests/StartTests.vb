Public Class StartTests
    <Fact>
    Public Sub TheSampleConfigurationStartsTheDesktopProgram()
        Omgeving.Start()
        Assert.Equal("127.0.0.1", gsMyIp)
        Assert.Equal(1130, gsPPCPort)
        Assert.Equal(2, giNrPoorten)
        Assert.Equal(1123, gsPoorten(1).Number)
        Assert.Equal(ProperPath(Path.Combine(Root, "Versturen")), gsDirDataSend)
        Assert.Equal(2, giNrInspectorInfo)
        Assert.Equal("JAN", gsInspectorInfo(1).Nickname)
        Assert.Equal("Piet Pietersen", gsInspectorInfo(2).Name)
        ' The desktop start makes each inspector's send folders.
        Assert.True(Directory.Exists(Path.Combine(Root, "Versturen", "PIET", "POCKETLRS")))

        frmHoofdmenu.LoadInspecteurs()
        Assert.Equal({"JAN", "PIET"}, frmHoofdmenu.ListViewInspecteurs.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("PIET", frmHoofdmenu.TabControl1.TabPages(gsInspectorInfo(2).Tab).Text)
    End Sub

    <Fact>
    Public Sub AMissingFolderStopsTheStart()
        Omgeving.Start(lbService:=True)
        Directory.Delete(Path.Combine(Root, "DataPocketLRS"))
        Assert.False(ControleerMappen("START"))
    End Sub
End Class
