''' <summary>
''' Classic ini file: [section] headers and key=value lines, CRLF, in the system code page (the
''' same encoding ReadIni uses when it reads the file raw). Sections and keys match without regard
''' to case. Every call reads the file again, so other writers are seen at once.
''' </summary>
Public Class iniFile
    ''' <summary>
    ''' Shared, so it serialises read-modify-write cycles across all instances in this process;
    ''' reads are not locked.
    ''' </summary>
    Private Shared ReadOnly Lock As New Object
    Private ReadOnly msFileName As String

    Public Sub New(ByVal fileName As String)
        msFileName = fileName
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return msFileName
        End Get
    End Property

    ''' <summary>
    ''' GetAppSetting returns Nothing only when the key is absent, so a key that is present but
    ''' empty gives "" rather than the default.
    ''' </summary>
    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim lsValue As String = GetAppSetting(section, key, Nothing)
        If lsValue Is Nothing Then Return [default]
        Return lsValue
    End Function

    ''' <summary>
    ''' A missing key yields "", which fails to parse and gives the default; "n= 12 " gives 12, and
    ''' "n=abc" gives the default.
    ''' </summary>
    Public Function GetInteger(ByVal section As String, ByVal key As String, ByVal [default] As Integer) As Integer
        Dim liValue As Integer
        If Integer.TryParse(GetString(section, key, ""), liValue) Then Return liValue
        Return [default]
    End Function

    ''' <summary>The value of the key, or the default when the file, section or key is absent.</summary>
    Public Function GetAppSetting(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim lsLines As List(Of String) = ReadLines()
        Dim liLine As Integer = FindKey(lsLines, section, key)
        If liLine < 0 Then Return [default]
        ' Everything after the first "=" is the value, trimmed, so "Pad = C:\a=b " gives "C:\a=b";
        ' FindKey only returns lines that contain "=".
        Return Mid(lsLines(liLine), InStr(lsLines(liLine), "=") + 1).Trim
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        SyncLock Lock
            Dim lsLines As List(Of String) = ReadLines()
            ' Written without spaces; the value itself is not trimmed here, but reads trim it.
            Dim lsLine As String = key & "=" & value
            Dim liLine As Integer = FindKey(lsLines, section, key)
            ' The whole line is replaced in place, so the key keeps its position but loses any
            ' original spacing.
            If liLine >= 0 Then
                lsLines(liLine) = lsLine
            Else
                Dim liSection As Integer = FindSection(lsLines, section)
                If liSection < 0 Then
                    ' A new section is separated from earlier text by one blank line unless the
                    ' file is empty or already ends blank.
                    If lsLines.Count > 0 AndAlso lsLines(lsLines.Count - 1).Trim <> "" Then lsLines.Add("")
                    lsLines.Add("[" & section & "]")
                    lsLines.Add(lsLine)
                Else
                    ' After the last non-blank line of the section.
                    Dim liEnd As Integer = liSection
                    ' For example, with the header at index 2, keys at 3 and 4, a blank line at 5
                    ' and [Next] at 6, liEnd becomes 4 and the key is inserted at 5, before the
                    ' blank.
                    For i As Integer = liSection + 1 To lsLines.Count - 1
                        If lsLines(i).Trim.StartsWith("[") Then Exit For
                        If lsLines(i).Trim <> "" Then liEnd = i
                    Next
                    lsLines.Insert(liEnd + 1, lsLine)
                End If
            End If
            WriteLines(lsLines)
        End SyncLock
    End Sub

    Public Sub WriteInteger(ByVal section As String, ByVal key As String, ByVal value As Integer)
        WriteString(section, key, value.ToString)
    End Sub

    Public Sub INIDelete(ByVal section As String, ByVal key As String)
        SyncLock Lock
            Dim lsLines As List(Of String) = ReadLines()
            Dim liLine As Integer = FindKey(lsLines, section, key)
            ' Absent key or section: the file is left unwritten.
            If liLine < 0 Then Exit Sub
            lsLines.RemoveAt(liLine)
            WriteLines(lsLines)
        End SyncLock
    End Sub

    Private Function ReadLines() As List(Of String)
        ' A missing file reads as empty, so lookups return defaults and the first write creates
        ' the file.
        If Not IO.File.Exists(msFileName) Then Return New List(Of String)
        Dim lsText As String = IO.File.ReadAllText(msFileName, System.Text.Encoding.Default)
        ' CRLF is reduced to LF, so files with either line ending split the same way.
        Dim lsLines As New List(Of String)(lsText.Replace(vbCrLf, vbLf).Split(CChar(vbLf)))
        ' Split always returns at least one element; the empty last element from a trailing
        ' newline is dropped so rewrites do not grow blank lines.
        If lsLines(lsLines.Count - 1) = "" Then lsLines.RemoveAt(lsLines.Count - 1)
        Return lsLines
    End Function

    Private Sub WriteLines(ByVal lsLines As List(Of String))
        ' The whole file is overwritten, and every line, the last included, ends with CRLF.
        IO.File.WriteAllBytes(msFileName, System.Text.Encoding.Default.GetBytes(String.Join(vbCrLf, lsLines) & vbCrLf))
    End Sub

    Private Shared Function FindSection(ByVal lsLines As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To lsLines.Count - 1
            ' Surrounding whitespace is ignored, and the first matching header wins.
            If String.Equals(lsLines(i).Trim, "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The search is confined to lines up to the next header.
    ''' </summary>
    Private Shared Function FindKey(ByVal lsLines As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim liSection As Integer = FindSection(lsLines, section)
        If liSection < 0 Then Return -1
        For i As Integer = liSection + 1 To lsLines.Count - 1
            Dim lsLine As String = lsLines(i).Trim
            If lsLine.StartsWith("[") Then Exit For
            Dim liIs As Integer = lsLine.IndexOf("="c)
            ' The key is the trimmed text before the first "="; lines without "=" or starting with
            ' "=" never match.
            If liIs > 0 AndAlso String.Equals(lsLine.Substring(0, liIs).Trim, key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function
End Class
