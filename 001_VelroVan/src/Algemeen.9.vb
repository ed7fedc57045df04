' Validates and normalizes typed date strings against the way the current culture prints a date,
' and also holds a few small SQL and console helpers. VALDATES reads the separator, the order of
' day, month and year, and their padding from a formatted sample date. It then calls
' VervangDatumTekst to turn month names into numbers and ValSeperator to check the separators.
' WijsPosDag ranks the positions, and WijsTempToe writes the normalized parts back. The first
' valid date also fills the shared gsDateFormat, which is built only while it is empty.
' ValideerQuery and SetQueryNorratecPlanning prepare SQL text, TestInteger checks whether a string
' converts to an integer, and ToConsole writes timestamped lines when gbWriteConsole is set.
Partial Module Algemeen

    ''' <summary>
    ''' On success, ControleDatumUit gets the date rebuilt in local order, separator and padding,
    ''' and Correct stays True; on failure Correct is False and ControleDatumUit keeps whatever the
    ''' caller passed in. Example on a culture printing 05-02-1999: "5.2.98" fails the first
    ''' separator check, becomes "5-2-98", splits into "5", "2" and "98", is padded to "05" and
    ''' "02", the year becomes "1998", and the result is "05-02-1998".
    ''' </summary>
    Public Sub VALDATES(ByVal ControleDatum As String, ByRef ControleDatumUit As String, ByRef Correct As Boolean)
        Dim Pos As Integer
        Dim PosMaand As Integer
        Dim PosJaar As Integer
        Dim StandaardDatumTekst As String
        Dim lsStdDatumTekst As String = ""
        Dim DagPos As String
        Dim MaandPos As String
        Dim JaarPos As String
        Dim i As Integer
        Dim DAGPOS1 As Integer
        Dim JAARPOS1 As Integer
        Dim MAANDPOS1 As Integer
        Dim DATUMOUT As String
        Dim intVer As Integer
        Dim PositieEnder As Integer
        Dim PositieEnder2 As Integer
        Dim datum As Date
        Dim lsTempPos1 As String = "" ' eerste waarde uit lsDatum2
        Dim lsTempPos2 As String = "" ' tweede waarde uit lsDatum2
        Dim lsTempPos3 As String = "" ' derde waarde uit lsDatum2
        Dim s1 As String
        Dim lsDatum2 As String
        Dim s4 As String
        Dim s5 As String
        Dim S6 As String
        Dim bDate As Boolean
        Dim lsDateLang As String
        Dim MaxDaym As Integer
        Dim lsJaar As String
        Dim lsJaarGetal As Double
        Dim lsPrint As Boolean

        ' standaardtekst datum opstellen
        If ControleDatum = "1-1-00 0:00:00" Or ControleDatum = "1-01-00 0:00:00" Or ControleDatum = "01-1-00 0:00:00" Or ControleDatum = "01-01-00 0:00:00" Or ControleDatum = "1-1-0000 0:00:00" Or ControleDatum = "1-01-0000 0:00:00" Or ControleDatum = "01-1-0000 0:00:00" Or ControleDatum = "01-01-0000 0:00:00" Then
            ' indien .MS SQL - de datum 1-1-00 0:00:00 in een datumkoloom gezet wordt wordt dit  al als lege datum geinterpreteerd !!!!
            ControleDatumUit = ""
            ' Only these exact texts take this shortcut; a zero date written with other spacing or
            ' padding goes through the normal checks below.
            Correct = True
            Exit Sub
        End If
        ' The text is cut at the first "00:00:00" or else "0:00:00", e.g. "5-2-1999 0:00:00" becomes "5-2-1999".
        If InStr(ControleDatum, "00:00:00") > 0 Then
            ' The longer pattern is tried first because searching "0:00:00" in "05-02-1999
            ' 00:00:00" would match one character later and leave "05-02-1999 0".
            ControleDatum = Trim(Left(ControleDatum, InStr(ControleDatum, "00:00:00") - 1))
        ElseIf InStr(ControleDatum, "0:00:00") > 0 Then
            ControleDatum = Trim(Left(ControleDatum, InStr(ControleDatum, "0:00:00") - 1))
        End If
        ' Correct is set True here and is only changed again on the failure path at the end.
        Correct = True
        ' The sample date is printed with the current culture's default date-time format, so every
        ' layout decision below changes with the machine's regional settings.
        StandaardDatumTekst = DateValue("Feb 5 99").ToString
        'Haal het scheidingsteken, nummer  en naam van de dag van de maand en het jaar op uit de standaardtekst
        For i = 1 To Len(StandaardDatumTekst)
            ' The first character outside 0-9 becomes the separator, e.g. "-" for "5-2-1999
            ' 0:00:00".
            If Mid(StandaardDatumTekst, i, 1) < "0" Or Mid(StandaardDatumTekst, i, 1) > "9" Then
                lsStdDatumTekst = Mid(StandaardDatumTekst, i, 1)
                Exit For
            End If
        Next i
        JaarPos = "0"
        ' JaarPos "1" marks a four-digit year in the local format; otherwise only the two-digit
        ' "99" is located.
        JAARPOS1 = InStr(StandaardDatumTekst, "1999")
        If JAARPOS1 > 0 Then
            JaarPos = "1"
        Else
            JAARPOS1 = InStr(StandaardDatumTekst, "99")
        End If
        MaandPos = "0"
        ' "05" and "5" are the day of the sample date, so MAANDPOS1 holds the day's position and
        ' MaandPos "1" marks a zero-padded day; MaandPos is used that way for the day further
        ' down.
        MAANDPOS1 = InStr(StandaardDatumTekst, "05")
        If MAANDPOS1 > 0 Then
            MaandPos = "1"
        Else
            MAANDPOS1 = InStr(StandaardDatumTekst, "5")
        End If
        DagPos = "0"
        ' "02" and "2" are the sample month, so DAGPOS1 holds the month's position and DagPos "1"
        ' marks a zero-padded month.
        DAGPOS1 = InStr(StandaardDatumTekst, "02")
        If DAGPOS1 > 0 Then
            DagPos = "1"
        Else
            DAGPOS1 = InStr(StandaardDatumTekst, "2")
        End If
        ' Pos becomes the rank of the day, PosMaand of the month and PosJaar of the year. For
        ' "5-2-1999 0:00:00" the day is at 1, the month at 3 and the year at 5, giving 1, 2 and 3.
        WijsPosDag(Pos, MAANDPOS1, JAARPOS1, DAGPOS1)
        WijsPosDag(PosMaand, DAGPOS1, MAANDPOS1, JAARPOS1)
        WijsPosDag(PosJaar, JAARPOS1, MAANDPOS1, DAGPOS1)

        ' voer controles uit op gehele string
        ' Vervang indien aangegeven januar, marc etc. door het nr van de maand
        lsDatum2 = ControleDatum
        ' PosMaand < Pos tells VervangDatumTekst to put the month before the day when it rewrites
        ' a spelled-out date.
        VervangDatumTekst(lsDatum2, lsStdDatumTekst, PosMaand < Pos)
        ' bDate becomes True only when two separators are found with non-empty text before the
        ' first one and between the two.
        ValSeperator(lsDatum2, bDate, lsStdDatumTekst, PositieEnder, PositieEnder2) ' valideer of het scheidingsteken tweemaal aanwezig is

        ' indien niet correct, vervang alle onjuiste sepereingstekens door de standaard
        If bDate = False Then
            s1 = ""
            ' Every non-digit character is replaced by the local separator, so "5/2/1999" and "5 2
            ' 1999" both become "5-2-1999". A doubled separator such as "5--2-1999" leaves an
            ' empty middle part and still fails the second check.
            For i = 1 To Len(lsDatum2)
                If Mid(lsDatum2, i, 1) < "0" Or Mid(lsDatum2, i, 1) > "9" Then
                    s1 = s1 & lsStdDatumTekst
                Else
                    s1 = s1 & Mid(lsDatum2, i, 1)
                End If
            Next i
            'controleer opnieuw of het scheidingsteken tweemaal aanwezig is
            lsDatum2 = s1
            ValSeperator(lsDatum2, bDate, lsStdDatumTekst, PositieEnder, PositieEnder2)
            If bDate = False Then
                lsDateLang = "Ingevoerde datum is niet correct. Juiste opmaak moet bijvoorbeeld zijn: " & Date.Now.Date.ToString & "."
                GoTo OnjuisteDatumInvoer
            End If
        End If
        ' Nu we zeker zijn over een goed scheidningsteken is het tijd de string op te splitsen in drie stukken

        s4 = Mid(lsDatum2, 1, PositieEnder - 1)
        s5 = Mid(lsDatum2, PositieEnder + 1, PositieEnder2 - PositieEnder - 1)
        S6 = Mid(lsDatum2, PositieEnder2 + 1)


        'bepaal watwaar de dag, maand of jaar is
        Select Case Pos
            Case 1
                lsTempPos1 = s4
            Case 2
                lsTempPos1 = s5
            Case 3
                lsTempPos1 = S6
        End Select

        ' Only the last piece can be empty here, because ValSeperator rejects an empty first or
        ' middle part; an empty part defaults to "01".
        If lsTempPos1 = "" Then lsTempPos1 = "01"


        ' The day follows the local padding: "5" becomes "05" when the sample day was padded, and
        ' "05" becomes "5" when it was not.
        Select Case MaandPos
            Case "1"
                If Len(lsTempPos1) < 2 Then
                    ' 23-2-98 => Dag heeft altijd twee karakters nodig bij access?????!!!!!!
                    lsTempPos1 = "0" & lsTempPos1
                End If
            Case "0"
                If Len(lsTempPos1) = 2 Then
                    If Mid(lsTempPos1, 1, 1) = "0" Then
                        lsTempPos1 = Mid(lsTempPos1, 2, 1)
                    End If
                End If
        End Select

        Select Case PosMaand
            Case 1
                lsTempPos2 = s4
            Case 2
                lsTempPos2 = s5
            Case 3
                lsTempPos2 = S6
        End Select
        ' An empty month defaults to "01", as the day does above.
        If lsTempPos2 = "" Then lsTempPos2 = "01"


        ' The month gets the same pad-or-strip treatment, driven by DagPos, which records whether
        ' the sample month was padded.
        Select Case DagPos
            Case "1"
                If Len(lsTempPos2) < 2 Then
                    ' 23-2-98 => maand heeft altijd twee karakters bij access
                    lsTempPos2 = "0" & lsTempPos2
                End If
            Case "0"
                If Len(lsTempPos2) = 2 Then
                    If Mid(lsTempPos2, 1, 1) = "0" Then
                        lsTempPos2 = Mid(lsTempPos2, 2, 1)
                    End If
                End If
        End Select


        Select Case PosJaar
            Case 1
                lsTempPos3 = s4
            Case 2
                lsTempPos3 = s5
            Case 3
                lsTempPos3 = S6
        End Select

        If lsTempPos3 = "" Then lsTempPos3 = "01"

        ' A single-digit year is padded first, so "5" becomes "05" before any century is added.
        If Len(lsTempPos3) = 1 Then lsTempPos3 = "0" & lsTempPos3

        ' For a four-digit local format, a short year gets a century: "98" gives "1998", "07"
        ' gives "2007" and "50" gives "2050". For a two-digit format, "1998" is cut to "98".
        Select Case JaarPos
            Case "1"
                If Len(lsTempPos3) < 4 Then
                    ' 23-2-98 => jaar heeft altijd vier karakters bij access
                    On Error Resume Next
                    If CInt(lsTempPos3) > 50 Then
                        lsTempPos3 = "19" & lsTempPos3
                    Else
                        lsTempPos3 = "20" & lsTempPos3
                    End If
                    On Error GoTo 0
                End If
            Case "0"
                If Len(lsTempPos3) = 4 Then
                    lsTempPos3 = Mid(lsTempPos3, 3, 2)
                End If
        End Select

        ' controleer of dag, maand en jaar waardes integers zijn
        intVer = 0
        ' The Ongeldigy handler sets intVer and resumes at the next statement, so all three
        ' conversions run and any failure leaves intVer = 1.
        On Error GoTo Ongeldigy ' Bepaal indien de dag, maand of jaar geen integer is
        i = CInt(lsTempPos1)
        i = CInt(lsTempPos2)
        i = CInt(lsTempPos3)
        On Error GoTo 0 ' Dag van verdere controle is geen fout meer

        If intVer = 1 Then
            lsDateLang = "Ingevoerde datum is niet correct. Juiste opmaak moet bijvoorbeeld zijn: " & Date.Now.Date.ToString & "."
            GoTo OnjuisteDatumInvoer
        End If

        ' indien correct bepaal aantal dagen van maand
        ' bepaal het aantal dagen van de maand
        Select Case CDbl(lsTempPos2)
            Case 1, 3, 5, 7, 8, 10, 12
                MaxDaym = 31
            Case 4, 6, 9, 11
                MaxDaym = 30
            Case 2
                lsJaar = lsTempPos3
                ' The two-digit year is expanded only for the leap-year test. Example: "00" gives
                ' 2000, which is divisible by 400, so February has 29 days; 1900 gives 28.
                If Len(lsJaar) = 2 Then
                    If CDbl(lsJaar) < 50 Then
                        lsJaar = "20" & lsJaar
                    Else
                        lsJaar = "19" & lsJaar
                    End If
                End If
                lsJaarGetal = CDbl(lsJaar)
                If lsJaarGetal Mod 4 = 0 And (lsJaarGetal Mod 100 <> 0 Or lsJaarGetal Mod 400 = 0) Then
                    MaxDaym = 29
                Else
                    MaxDaym = 28
                End If
            Case Else
                MaxDaym = 31
        End Select
        ' Example: "31-4-2020" has a limit of 30 for April and fails here.
        If CDbl(lsTempPos1) < 1 Or CDbl(lsTempPos1) > MaxDaym Then
            lsDateLang = "Ingevoerde datum is niet correct. Dag van de maand is groter dan het toegestane voor deze maand (" & MaxDaym.ToString & "). Datumopmaak: " & Date.Now.Date.ToString & "."
            GoTo OnjuisteDatumInvoer

        End If

        If CDbl(lsTempPos2) < 1 Or CDbl(lsTempPos2) > 12 Then
            lsDateLang = "Ingevoerde datum is niet correct. Maand van het jaar is groter dan 12 of kleiner dan 1. Datumopmaak: " & Date.Now.Date.ToString & "."
            GoTo OnjuisteDatumInvoer

        End If

        ' Juiste datum invoer
        WijsTempToe(Pos, lsTempPos1, s4, s5, S6)
        WijsTempToe(PosMaand, lsTempPos2, s4, s5, S6)
        WijsTempToe(PosJaar, lsTempPos3, s4, s5, S6)
        ' The format is built once, one slot at a time, with one letter per part and a second one
        ' when the sample showed padding. For the culture printing 05-02-1999 it becomes
        ' "dd-MM-yyyy HH:mm".
        If gsDateFormat = "" Then
            If Pos = 1 Then
                gsDateFormat = gsDateFormat & "d"
                If MaandPos = "1" Then gsDateFormat = gsDateFormat & "d"
            Else
                If PosMaand = 1 Then
                    gsDateFormat = gsDateFormat & "M"
                    If DagPos = "1" Then gsDateFormat = gsDateFormat & "M"
                Else
                    If PosJaar = 1 Then
                        gsDateFormat = gsDateFormat & "yy"
                        If JaarPos = "1" Then gsDateFormat = gsDateFormat & "y"
                    End If
                End If
            End If
            gsDateFormat = gsDateFormat & lsStdDatumTekst
            If Pos = 2 Then
                gsDateFormat = gsDateFormat & "d"
                If MaandPos = "1" Then gsDateFormat = gsDateFormat & "d"
            Else
                If PosMaand = 2 Then
                    gsDateFormat = gsDateFormat & "M"
                    If DagPos = "1" Then gsDateFormat = gsDateFormat & "M"
                Else
                    If PosJaar = 2 Then
                        gsDateFormat = gsDateFormat & "yy"
                        If JaarPos = "1" Then gsDateFormat = gsDateFormat & "y"
                    End If
                End If
            End If
            gsDateFormat = gsDateFormat & lsStdDatumTekst
            If Pos = 3 Then
                gsDateFormat = gsDateFormat & "d"
                If MaandPos = "1" Then gsDateFormat = gsDateFormat & "d"
            Else
                If PosMaand = 3 Then
                    gsDateFormat = gsDateFormat & "M"
                    If DagPos = "1" Then gsDateFormat = gsDateFormat & "M"
                Else
                    If PosJaar = 3 Then
                        gsDateFormat = gsDateFormat & "yy"
                        If JaarPos = "1" Then gsDateFormat = gsDateFormat & "yy"
                    End If
                End If
            End If
            gsDateFormat = gsDateFormat & " HH:mm"
        End If

        ' The pieces are rejoined with the local separator, whatever separator the input used.
        lsDatum2 = s4 & lsStdDatumTekst & s5 & lsStdDatumTekst & S6

        ' Perform check on the entire string
        intVer = 0
        On Error GoTo Ongeldigy
        ' DateValue parses the rebuilt text under the current culture as a final check on the
        ' whole date; an exception sends control to Ongeldigy.
        datum = DateValue(lsDatum2)
        DATUMOUT = datum.ToString

        On Error GoTo 0
        If intVer = 1 Then
            lsDateLang = "Ingevoerde datum is niet correct. Juiste opmaak moet bijvoorbeeld zijn: " & Date.Now.Date.ToString & "."
            GoTo OnjuisteDatumInvoer
        End If

        ' Only this path writes ControleDatumUit with a rebuilt date.
        ControleDatumUit = lsDatum2
        Exit Sub

Ongeldigy:
        intVer = 1
        ' Resume Next continues after the conversion that failed, so the intVer test that follows
        ' sees the flag.
        Resume Next

OnjuisteDatumInvoer:

        lsPrint = False
        If lsPrint = True Then
            MessageBox.Show(lsDateLang, gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' ControleDatumUit is not touched on this path.
        Correct = False
    End Sub


    ''' <summary>
    ''' Stores lsItem in the slot named by Pos (1, 2 or 3). Any other Pos value, such as an unranked
    ''' 0, changes none of the slots.
    ''' </summary>
    Public Sub WijsTempToe(ByVal Pos As Integer, ByVal lsItem As String, ByRef lsTempPos1 As String, ByRef lsTempPos2 As String, ByRef lsTempPos3 As String)
        Select Case Pos
            Case 1
                lsTempPos1 = lsItem
            Case 2
                lsTempPos2 = lsItem
            Case 3
                lsTempPos3 = lsItem
        End Select
    End Sub

    ''' <summary>
    ''' T1 must be past the first character and T2 must leave at least one character between the
    ''' separators: "5-2-1999" gives T1 = 2, T2 = 4 and True, while "-5-2" gives False. When T1 ≤ 1,
    ''' T2 keeps its previous value.
    ''' </summary>
    Public Sub ValSeperator(ByRef ValDatum As String, ByRef lsDatum As Boolean, ByRef Seperator As String, ByRef T1 As Integer, ByRef T2 As Integer)
        lsDatum = False
        T1 = InStr(ValDatum, Seperator)
        If T1 > 1 Then
            T2 = InStr(T1 + 1, ValDatum, Seperator)
            If T2 > T1 + 1 Then lsDatum = True
        End If
    End Sub
    ''' <summary>
    ''' Acts only on text with three space-separated parts, the last of which contains no space. The
    ''' first part is taken as the day, the second as a month name or number, and the rest as the
    ''' year. Example: "5 februari 1999" with "-" and day first gives "5-2-1999", and with month
    ''' first gives "2-5-1999". Text without spaces is returned unchanged.
    ''' </summary>
    Public Sub VervangDatumTekst(ByRef STRINGIN As String, ByVal Seperator As String, ByVal lbMaandEerst As Boolean)
        ' Omzetting van Angloamerikaanse in standaardtekst datum
        Dim loc1 As Integer
        Dim Maand1 As String
        Dim Jaar1 As String
        Dim Dag1 As String
        Dim lsDatumTemp As String
        Dim Maand2 As String
        lsDatumTemp = Trim(STRINGIN)
        loc1 = InStr(1, lsDatumTemp, " ")
        If loc1 > 0 Then
            Dag1 = Mid(lsDatumTemp, 1, loc1 - 1)
            lsDatumTemp = Trim(Mid(lsDatumTemp, loc1))
            ' Hierna verkrijgen we altijd Maand1 en Jaar1
            loc1 = InStr(1, lsDatumTemp, " ")
            If loc1 > 0 Then
                Maand2 = Mid(lsDatumTemp, 1, loc1 - 1)
                Jaar1 = Trim(Mid(lsDatumTemp, loc1))
                ' Controleer dat Jaar1 geen spatie meer bevat
                loc1 = InStr(1, Jaar1, " ")
                If loc1 < 1 Then
                    ' Upper-casing lets Dutch and English month names match in any capitalization.
                    ' An unknown word passes through unchanged and later fails the integer check.
                    Maand2 = Maand2.ToUpper
                    Select Case Maand2
                        Case "JANUARI"
                            Maand1 = "1"
                        Case "FEBRUARI"
                            Maand1 = "2"
                        Case "MAART"
                            Maand1 = "3"
                        Case "APRIL"
                            Maand1 = "4"
                        Case "MEI"
                            Maand1 = "5"
                        Case "JUNI"
                            Maand1 = "6"
                        Case "JULI"
                            Maand1 = "7"
                        Case "AUGUSTUS"
                            Maand1 = "8"
                        Case "SEPTEMBER"
                            Maand1 = "9"
                        Case "OKTOBER"
                            Maand1 = "10"
                        Case "NOVEMBER"
                            Maand1 = "11"
                        Case "DECEMBER"
                            Maand1 = "12"
                        Case "JANUARY"
                            Maand1 = "1"
                        Case "FEBRUARY"
                            Maand1 = "2"
                        Case "MARCH"
                            Maand1 = "3"
                        Case "APRIL"
                            Maand1 = "4"
                        Case "MAY"
                            Maand1 = "5"
                        Case "JUNE"
                            Maand1 = "6"
                        Case "JULY"
                            Maand1 = "7"
                        Case "AUGUST"
                            Maand1 = "8"
                        Case "SEPTEMBER"
                            Maand1 = "9"
                        Case "OCTOBER"
                            Maand1 = "10"
                        Case "NOVEMBER"
                            Maand1 = "11"
                        Case "DECEMBER"
                            Maand1 = "12"
                        Case Else
                            Maand1 = Maand2
                    End Select


                    ' The day comes first in the rewritten text, unless the machine puts the
                    ' month before the day.
                    If lbMaandEerst Then
                        lsDatumTemp = Maand1 & Seperator & Dag1 & Seperator & Jaar1
                    Else
                        lsDatumTemp = Dag1 & Seperator & Maand1 & Seperator & Jaar1
                    End If
                    STRINGIN = Trim(lsDatumTemp)

                End If
            End If
        End If
    End Sub

    ' Bepaalt de volgorde (1, 2 of 3) van een datumdeel aan de hand van de posities in de standaardtekst.
    Public Sub WijsPosDag(ByRef lsPos As Integer, ByVal TWaarde As Integer, ByVal TVerg1 As Integer, ByVal TVerg2 As Integer)
        ' Example: a value at 3 compared with 1 and 5 gets rank 2. When TWaarde equals either
        ' comparison value, no branch matches and lsPos keeps its previous value.
        If TWaarde < TVerg1 And TWaarde < TVerg2 Then
            lsPos = 1
        ElseIf TWaarde < TVerg1 And TWaarde > TVerg2 Then
            lsPos = 2
        ElseIf TWaarde > TVerg1 And TWaarde < TVerg2 Then
            lsPos = 2
        ElseIf TWaarde > TVerg1 And TWaarde > TVerg2 Then
            lsPos = 3
        End If
    End Sub

    ''' <summary>
    ''' Leaves exactly one trailing semicolon: "SELECT 1;;;" becomes "SELECT 1;", "SELECT 1" becomes
    ''' "SELECT 1;" and an empty string becomes ";".
    ''' </summary>
    Public Function ValideerQuery(ByVal lsQuery As String) As String

        ValideerQuery = lsQuery

        Do
            ' Each pass drops one character while the text ends in ";;", so any run of semicolons
            ' shrinks to one.
            If lsQuery.EndsWith(";;") = True Then
                lsQuery = Mid(lsQuery, 1, Len(lsQuery) - 1)
            Else
                Exit Do
            End If
        Loop
        If lsQuery.EndsWith(";") = False Then lsQuery = lsQuery & ";"

        ValideerQuery = lsQuery

    End Function
    Public Function SetQueryNorratecPlanning(ByVal lsIn As String) As String

        SetQueryNorratecPlanning = lsIn
        ' A non-blank input is returned unchanged; only blank or whitespace input gets the default
        ' query.
        If lsIn.Trim = "" Then
            ' Access-style SQL with IIf, bracketed names and #-delimited dates. The {datum begin}
            ' and {datum eind} placeholders are left literal here. Rows with annulering = True are
            ' excluded, and the rest are ordered by inspector, start date, inspection start time
            ' (or order start time when it is null), and then by order, lift and inspection type.
            SetQueryNorratecPlanning = "SELECT T_Inspecteur.inspecteur, T_orders.aanvang_datum, T_liften.type, T_liften.[lift-id_aanvulling], T_lift_per_order.chefmonteur,IIf([aanvang_inspetie] Is Null,[aanvang_tijd],[aanvang_inspetie]) AS beg_tijd,  IIf([einde_inspectie] Is Null,[eind_tijd],[einde_inspectie]) AS einde_tijd , T_liften.lift_id, T_lift_per_order.netwerknummer, T_liften.liftnummer, T_lift_per_order.project_naam, T_liften.vast_adres, T_orders.alternatief_adres, T_liften.vast_pc, T_liften.vast_plaats, T_Soort_keuring.soort_keuring, T_liften.stopplaatsen AS stopplz_lift, T_liften.draaglast, T_lift_per_order.proeflast, T_lift_per_order.proeflast_tijd, T_orders.opdrachtgever, T_lift_per_order.opmerking," &
                                          "T_orders.order_id " &
                                          "FROM T_Inspecteur RIGHT JOIN (((T_lift_per_order LEFT JOIN T_liften ON T_lift_per_order.lift = T_liften.lift_id) INNER JOIN T_orders ON T_lift_per_order.order = T_orders.order_id) LEFT JOIN T_Soort_keuring ON T_lift_per_order.soort_keuring = T_Soort_keuring.id) ON T_Inspecteur.insp_id = T_lift_per_order.insp " &
                                          "WHERE (((T_orders.aanvang_datum) Between #{datum begin}# And #{datum eind}#) AND ((T_lift_per_order.annulering)=False)) " &
                                          "ORDER BY T_Inspecteur.inspecteur, T_orders.aanvang_datum, IIF([aanvang_inspetie] Is Null,[T_orders.aanvang_tijd],[aanvang_inspetie]  ), T_orders.aanvang_tijd, T_orders.order_id, T_liften.lift_id, T_Soort_keuring.soort_keuring;"
        End If


    End Function

    Public Function TestInteger(ByVal lsWaarde As String) As Boolean
        ' -9999 serves as a "not converted" marker. A failed CInt leaves it in place and gives
        ' False, and an input that converts to -9999 also gives False.
        Dim lsInt As Integer = -9999

        TestInteger = True

        On Error Resume Next
        lsInt = CInt(lsWaarde)
        On Error GoTo 0

        If lsInt = -9999 Then TestInteger = False
    End Function
    Public Sub ToConsole(ByVal lsTekst As String)

        ' Nothing is written unless the global gbWriteConsole is True.
        If gbWriteConsole = False Then Exit Sub

        ' In these .NET format strings "/" is replaced by the current culture's date separator, so
        ' the printed date separator follows regional settings.
        lsTekst = Format(Date.Now.Date, "dd/MM/yyyy") & " " & Format(Date.Now, "HH:mm:ss") & " > " & lsTekst
        Console.WriteLine(lsTekst)
    End Sub

End Module
