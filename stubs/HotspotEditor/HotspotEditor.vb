' Stand-in for the HotspotEditor, the outside Windows program in which a user places the hotspots on
' a Credo drawing; it can't be had here. RALVORIA Server starts it ("Bewerken" in the drawings
' window) with "-AAIPLAN|<editor configuration>|<.CRE file>|<hotspot file>|" and waits, its own
' windows hidden, until "<hotspot file>_FINISH" exists. This one checks that it was given a
' hotspot file that exists, prints what it was given, and ends the edit by writing that marker;
' it changes no hotspots.
Imports System.IO

Module HotspotEditor
    Function Main(ByVal args() As String) As Integer
        ' The program passes one text; paths with spaces arrive as several arguments.
        Dim lsDelen() As String = String.Join(" ", args).Split("|"c)
        If lsDelen.Length < 4 OrElse lsDelen(0) <> "-AAIPLAN" Then
            Console.WriteLine("HotspotEditor: -AAIPLAN|<configuration>|<CRE file>|<hotspot file>| expected")
            Return 1
        End If
        Dim lsHotspots As String = lsDelen(3)
        If Not File.Exists(lsHotspots.Replace("\", "/")) Then
            Console.WriteLine("HotspotEditor: no hotspot file " & lsHotspots)
            Return 1
        End If
        Console.WriteLine("HotspotEditor: configuration " & lsDelen(1) & ", equipment " & lsDelen(2) & ", hotspots " & lsHotspots)
        File.WriteAllText((lsHotspots & "_FINISH").Replace("\", "/"), "")
        Return 0
    End Function
End Module
