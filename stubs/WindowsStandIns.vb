' Stand-ins for two Windows calls that can't be answered here, under their own names so that the
' program's calls stay as they are:
' - SHGetFolderPath (shell32.dll) gives the folder of a CSIDL; every caller asks for 35,
'   CSIDL_COMMON_APPDATA, which .NET knows as SpecialFolder.CommonApplicationData.
' - ChDrive (Visual Basic run time) throws for every drive on Mono; Linux has one root and no
'   drive letters, so there is no drive to change and the following ChDir does the work.
Public Module WindowsStandIns
    Public Function SHGetFolderPath(ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByVal hToken As IntPtr, ByVal dwFlags As Integer, ByVal pszPath As System.Text.StringBuilder) As Integer
        If (nFolder And &HFF) <> &H23 Then Return &H80070057 ' E_INVALIDARG
        pszPath.Append(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))
        Return 0
    End Function

    Public Sub ChDrive(ByVal Drive As String)
    End Sub
End Module
