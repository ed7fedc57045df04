' Turns a date into a compact text stamp in one of three layouts chosen by a code string. Each
' part is first turned into fixed-width, zero-padded text, then joined by the chosen layout.
Imports System.Net.WebRequestMethods
Imports System.Security.AccessControl
Imports VelroVan.SharedConstants


Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    Public Function GetDate(ByVal lsOpmaak As String, ByVal ldDate As Date) As String
        Dim lsYear As String
        Dim lsMonth As String
        Dim lsDay As String
        Dim lsHour As String
        Dim lsMinute As String
        Dim lsSecond As String

        ' Short years are filled out as 2000s: year 5 becomes "2005" and year 45 becomes "2045".
        lsYear = CStr(Year(ldDate))
        If Len(lsYear) = 1 Then
            lsYear = "200" & lsYear
        End If
        If Len(lsYear) = 2 Then
            lsYear = "20" & lsYear
        End If
        If Len(lsYear) = 3 Then
            lsYear = "2" & lsYear
        End If
        lsMonth = CStr(Month(ldDate))
        ' Two-digit padding keeps every stamp the same width, so March becomes "03".
        While Len(lsMonth) < 2
            lsMonth = "0" & lsMonth
        End While
        lsDay = CStr(Microsoft.VisualBasic.DateAndTime.Day(ldDate))
        While Len(lsDay) < 2
            lsDay = "0" & lsDay
        End While

        ' Hour is on the 24-hour clock (0 to 23).
        lsHour = CStr(Microsoft.VisualBasic.DateAndTime.Hour(ldDate))
        While Len(lsHour) < 2
            lsHour = "0" & lsHour
        End While

        lsMinute = CStr(Microsoft.VisualBasic.DateAndTime.Minute(ldDate))
        While Len(lsMinute) < 2
            lsMinute = "0" & lsMinute
        End While

        lsSecond = CStr(Microsoft.VisualBasic.DateAndTime.Second(ldDate))
        While Len(lsSecond) < 2
            lsSecond = "0" & lsSecond
        End While

        ' For 3 March 2024 14:05, "2" gives "2403031405", "3" gives "14:05", and any other code
        ' gives "20240303".
        If lsOpmaak = "2" Then
            GetDate = Mid(lsYear, 3, 2) & lsMonth & lsDay & lsHour & lsMinute
        ElseIf lsOpmaak = "3" Then
            GetDate = lsHour & ":" & lsMinute
        Else
            GetDate = lsYear & lsMonth & lsDay
        End If

    End Function


End Class
