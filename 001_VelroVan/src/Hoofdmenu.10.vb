' Loads lookup lists from the shared OLE DB connection into arrays owned by the caller, asks the
' user for an order number and checks it against an order table named in the ini file, and runs
' the timers that poll a planning flag and reload the object overview. Each database method locks
' oConnection, opens it with dbOpenConnection, fills a DataSet and closes the connection again
' before leaving the lock, so every caller uses the one connection in turn. The overview timer
' stops itself while a reload runs and is re-armed through VerversenObjectenOverzichtSetTimers.
Imports System.Data.OleDb

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one element per table row after the current count, so index 0 is never filled by
    ''' this method. For example, a count of 0 and 3 rows give an array with upper bound 3 and a
    ''' count of 3. The count is not reset, so a second call appends the same rows again.
    ''' </summary>
    Public Sub BepaalLiftIDAanvullingen(ByRef lsLiftIDAanvulling() As LiftIDAanvulling, ByRef liNrLiftIDAanvulling As Integer)
        'Bepaal alle lift ID aanvullingen


        Dim oDBCom As New OleDbCommand("SELECT * FROM T_lift_id_aanvulling;")
        Dim oDS As New DataSet
        Dim oDA As New OleDbDataAdapter

        ' The lock is held until the connection is closed, so another thread cannot use
        ' oConnection between dbOpenConnection and Close.
        SyncLock oConnection


            dbOpenConnection()

            '****************************************************************************************************
            'ophalen data
            '****************************************************************************************************

            oDBCom.CommandType = CommandType.Text


            oDBCom.Connection = oConnection

            oDA.SelectCommand = oDBCom

            'create the command builder
            Dim oCB As New OleDbCommandBuilder(oDA)

            'Fill the dataset.
            Try
                oDA.Fill(oDS)
            Catch
                ' A failed query jumps straight to cleanup and leaves the array and count as they
                ' were.
                GoTo Err_Exit
            End Try
            ' An empty table also leaves the array and count unchanged.
            If oDS.Tables(0).Rows.Count = 0 Then
                GoTo Err_Exit
            End If


            '****************************************************************************************************


            'DE SPECIFIEKE ZAKEN UITVOEREN

            For iLoop As Integer = 0 To oDS.Tables(0).Rows.Count - 1

                'Aantal items verhogen
                liNrLiftIDAanvulling += 1
                ' ReDim Preserve grows the array by one per row and keeps the earlier entries, so
                ' the upper bound always equals the count.
                ReDim Preserve lsLiftIDAanvulling(liNrLiftIDAanvulling)


                'ID overnemen
                Try
                    ' If a field cannot be read or converted, for example a null value, the error
                    ' is swallowed and the element keeps its default values but is still counted.
                    lsLiftIDAanvulling(liNrLiftIDAanvulling).ID = oDS.Tables(0).Rows(iLoop)("lift_id_aanvulli")
                    lsLiftIDAanvulling(liNrLiftIDAanvulling).Term = oDS.Tables(0).Rows(iLoop)("aanvulling")
                Catch ex As Exception
                End Try


            Next iLoop

' Reached after the loop and from both early exits, so cleanup runs on every path.
Err_Exit:

            '****************************************************************************************************
            'OLEDB afsluiten
            oDS.Dispose()
            oConnection.Close()
            oDBCom.Dispose()
            oDA.Dispose()
        End SyncLock

        '****************************************************************************************************

    End Sub

    ''' <summary>
    ''' Returns an empty string if the user enters nothing. Without full ini settings it returns the
    ''' input unchecked. If the query fails it returns the input as entered. Otherwise it looks up
    ''' the entered number, and if no row has the given object ID the user must confirm the number
    ''' or type another.
    ''' </summary>
    Public Function VraagOrdernummer(ByVal file As String, ByVal objectID As String) As String

        Dim sRetOrderID As String, bFoundItem As Boolean

        'Set initial value
        sRetOrderID = ""
        bFoundItem = False

' Re-entry point for a new attempt; the previous entry is passed as the input box default so the
' user can edit it.
GetNewID:
        'Open input box
        sRetOrderID = RALVORIAInputbox(TEKST(1836), TEKST(1837) & " " & file, sRetOrderID)

        ' An empty entry counts as cancel and ends the dialog without a database lookup.
        If sRetOrderID = "" Then
            Return sRetOrderID
        End If


        Dim sOrderTable As String = IniFile1.GetString("Order", "Table", "")
        Dim sOrderID As String = IniFile1.GetString("Order", "OrderID", "")
        Dim sObjectField As String = IniFile1.GetString("Order", "ObjectID", "")

        ' If any of the three ini keys is empty, no check can be built and the entered number is
        ' accepted as it is.
        If sOrderTable = "" Or sOrderID = "" Or sObjectField = "" Then
            Return sRetOrderID
        End If


        'Zoeken
        Dim oDBCom As New OleDbCommand("SELECT " & sObjectField & " FROM " & sOrderTable & " WHERE " & sOrderID & "=?;")
        ' OLE DB binds ? placeholders by position, so the parameter name does not matter; the
        ' table and field names from the ini file are put into the SQL text directly.
        oDBCom.Parameters.AddWithValue("@OrderID", sRetOrderID)
        Dim oDS As New DataSet
        Dim oDA As New OleDbDataAdapter

        SyncLock oConnection

            dbOpenConnection()

            '****************************************************************************************************
            'ophalen data
            '****************************************************************************************************

            oDBCom.CommandType = CommandType.Text


            oDBCom.Connection = oConnection

            oDA.SelectCommand = oDBCom

            'create the command builder
            Dim oCB As New OleDbCommandBuilder(oDA)

            'Fill the dataset.
            Try
                ' If the query fails the connection is closed and the entered number is returned
                ' unchecked; leaving through Return still releases the lock.
                oDA.Fill(oDS)
            Catch
                oConnection.Close()
                Return sRetOrderID
            End Try
            If oDS.Tables(0).Rows.Count > 0 Then

                For iLoop As Integer = 0 To oDS.Tables(0).Rows.Count - 1
                    Try
                        ' The field value is compared as text with the trimmed object ID,
                        ' case-sensitive and without trimming the field itself: a field of "123"
                        ' matches an objectID of " 123 ", but a field of "123 " does not.
                        If oDS.Tables(0).Rows(iLoop).Item(sObjectField).ToString = objectID.Trim Then
                            bFoundItem = True
                        End If
                    Catch ex As Exception
                    End Try
                Next
            End If
            '****************************************************************************************************
            'OLEDB afsluiten
            oDS.Dispose()
            oConnection.Close()
            oDBCom.Dispose()
            oDA.Dispose()
        End SyncLock
        ' Any matching row accepts the number without further questions.
        If bFoundItem Then

        Else
            ' Yes accepts the number even though it does not match the object; No goes back to the
            ' input box.
            If MessageBox.Show(TEKST(1840) & " " & "'" & objectID & "' " & TEKST(1841) & " '" & sRetOrderID & "' " & TEKST(1842), TEKST(1843), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                GoTo GetNewId
            End If
        End If

        '****************************************************************************************************
        'RETURN RESULT
        '****************************************************************************************************

        Return sRetOrderID

    End Function


    ''' <summary>
    ''' Same append pattern as BepaalLiftIDAanvullingen, over the norms table, using norm_id as ID
    ''' and norm_nummer as Term.
    ''' </summary>
    Public Sub BepaalNormBasis(ByRef lsNormBasis() As NormBasis, ByRef liNrNormBasis As Integer)
        'Bepaal alle Normen


        Dim oDBCom As New OleDbCommand("SELECT * FROM T_Normen;")
        Dim oDS As New DataSet
        Dim oDA As New OleDbDataAdapter

        SyncLock oConnection


            dbOpenConnection()

            '****************************************************************************************************
            'ophalen data
            '****************************************************************************************************

            oDBCom.CommandType = CommandType.Text


            oDBCom.Connection = oConnection

            oDA.SelectCommand = oDBCom

            'create the command builder
            Dim oCB As New OleDbCommandBuilder(oDA)

            'Fill the dataset.
            Try
                oDA.Fill(oDS)
            Catch
                GoTo Err_Exit
            End Try
            If oDS.Tables(0).Rows.Count = 0 Then
                GoTo Err_Exit
            End If


            '****************************************************************************************************


            'DE SPECIFIEKE ZAKEN UITVOEREN

            For iLoop As Integer = 0 To oDS.Tables(0).Rows.Count - 1

                'Aantal items verhogen
                liNrNormBasis += 1
                ' Each row adds one element, so the upper bound stays equal to liNrNormBasis.
                ReDim Preserve lsNormBasis(liNrNormBasis)

                'init
                lsNormBasis(liNrNormBasis).Term = ""

                'ID en Term overnemen
                Try
                    ' If reading fails, Term keeps the empty string set above rather than Nothing;
                    ' a failure on norm_id also skips reading the Term.
                    lsNormBasis(liNrNormBasis).ID = oDS.Tables(0).Rows(iLoop)("norm_id")
                    lsNormBasis(liNrNormBasis).Term = oDS.Tables(0).Rows(iLoop)("norm_nummer")
                Catch ex As Exception
                End Try


            Next iLoop

Err_Exit:

            '****************************************************************************************************
            'OLEDB afsluiten
            oDS.Dispose()
            oConnection.Close()
            oDBCom.Dispose()
            oDA.Dispose()
        End SyncLock

        '****************************************************************************************************

    End Sub

    Private Sub GroupBoxHistory_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBoxHistory.Enter

    End Sub


    Private Sub mnVerzendenStatus6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnVerzendenStatus6.Click
        VeranderStatus(0, 6)
    End Sub


    Private Sub mnVerzendenStatus7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnVerzendenStatus7.Click
        VeranderStatus(1, 7)
    End Sub


    ''' <summary>
    ''' The timer is stopped first so that no new tick starts while the flag is being read and
    ''' reset.
    ''' </summary>
    Private Sub tmrPlanningNORRATECControleerFlag_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPlanningNORRATECControleerFlag.Tick
        tmrPlanningNORRATECControleerFlag.Enabled = False
        'Controleer de flag

        Dim sMessage As String = "SELECT VelroVan_Flag FROM T_VelroVan_Flag;"
        Dim oDBCom As New OleDbCommand(sMessage)
        Dim oDS As New DataSet
        Dim oDA As New OleDbDataAdapter
        SyncLock oConnection

            dbOpenConnection()


            oDBCom.CommandType = CommandType.Text

            oDBCom.Connection = oConnection

            oDA.SelectCommand = oDBCom

            'create the command builder
            Dim oCB As New OleDbCommandBuilder(oDA)

            'Fill the dataset.
            Try
                oDA.Fill(oDS)
                If oDS.Tables(0).Rows.Count > 0 Then
                    ' Only the first row of the flag table is read.
                    Dim sFlag As String = oDS.Tables(0).Rows(0).Item("VelroVan_Flag").ToString
                    ' A flag of "1" is set back to '0' in the table and raises
                    ' gbVoerTmrPlanningUit for the planning code to act on.
                    If sFlag = "1" Then
                        'reset flag!
                        sMessage = "update T_VelroVan_Flag SET VelroVan_Flag='0';"
                        Dim oDBComUpd As New OleDbCommand(sMessage)
                        oDBComUpd.CommandType = CommandType.Text
                        oDBComUpd.Connection = oConnection
                        ' The UPDATE is run through oDA.Fill by making it the adapter's select
                        ' command; it returns no rows, so nothing is added to oDS.
                        oDA.SelectCommand = oDBComUpd
                        'create the command builder
                        Dim oCBUpd As New OleDbCommandBuilder(oDA)
                        oDA.Fill(oDS)
                        oDBComUpd.Dispose()
                        gbVoerTmrPlanningUit = True
                    End If

                End If
                ' The timer is only restarted when the check succeeds. After an error it stays off
                ' until NorratecPlanningSetTimers runs again.
                tmrPlanningNORRATECControleerFlag.Enabled = True
            Catch ex As Exception
                ToLog("Test PlanningNORRATECControleerFlag: database leesfout:" & ex.Message)
            End Try


            '****************************************************************************************************
            'OLEDB afsluiten
            oDS.Dispose()
            oConnection.Close()
            oDBCom.Dispose()
            oDA.Dispose()
        End SyncLock

    End Sub

    ''' <summary>
    ''' Both planning timers are switched off and gsPlanningNorratecUit is reset first. They are
    ''' only switched on again when the configured planning mode is "1"; in any other mode they stay
    ''' off, and only a STOP call shows a status message.
    ''' </summary>
    Public Sub NorratecPlanningSetTimers(ByVal lsModus As String)
        'zet de timers
        'Aanroep via diverse zaken

        frmHoofdmenu.tmrPlanningNORRATECControleerFlag.Enabled = False
        frmHoofdmenu.tmrPlanningNORRATEC.Enabled = False
        gsPlanningNorratecUit = "0"

        If gsModusPlanningViaConfig = "0" And lsModus = "STOP" Then
            frmHoofdmenu.StatusText(TEKST(1798), True, True)
        ElseIf gsModusPlanningViaConfig = "1" Then


            ' With 55 seconds between ticks, every clock minute holds at least one tick while the
            ' timer runs.
            frmHoofdmenu.tmrPlanningNORRATEC.Interval = 55000
            Dim lSeconds As Long
            Dim bStarted As Boolean = False


            frmHoofdmenu.tmrPlanningNORRATEC.Enabled = True
            frmHoofdmenu.StatusText(TEKST(1781) & " " & gsNorratecPlanningTijd & " " & TEKST(1782), True, True)


            lSeconds = -1
            Try
                ' The setting is in minutes; for example "2" gives 2 * 60 * 1000 = 120000 ms. A
                ' value that cannot be converted leaves -1, and zero or less keeps the flag timer
                ' off.
                lSeconds = CLng(gsNorratecPlanningControleFlag) * 60 * 1000
            Catch ex As Exception
            End Try


            If lSeconds > 0 Then
                frmHoofdmenu.tmrPlanningNORRATECControleerFlag.Interval = lSeconds
                frmHoofdmenu.tmrPlanningNORRATECControleerFlag.Enabled = True
                frmHoofdmenu.StatusText(TEKST(1783) & " " & gsNorratecPlanningControleFlag & " " & TEKST(1784), True, True)
            End If


        End If

    End Sub


    ''' <summary>
    ''' Does nothing in comm or service mode. Otherwise it reloads the overview from Credo or from
    ''' the working database file, with the overview timer paused during the load and the wait
    ''' cursor shown.
    ''' </summary>
    Public Sub mnObjectOverzichtVerversen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnObjectOverzichtVerversen.Click


        'Als de commclient operationeel is: niets doen!
        If gbCommModus Or gbStartFromService Then
            Exit Sub
        End If


        ToLog("Start mnObjectOverzichtVerversen")

        If gsModusCredo = "1" Then
            'for direct credo we need a different approach
            Dim bTMRUIT As Boolean = tmrVerversenObjectenOverzicht.Enabled
            tmrVerversenObjectenOverzicht.Enabled = False
            Cursor.Current = Cursors.WaitCursor
            ' DoEvents lets the form repaint the cursor before the blocking load starts.
            Application.DoEvents()
            LoadCredoItems()
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            btnSend.Enabled = True
            tmrVerversenObjectenOverzicht.Enabled = bTMRUIT
            ToLog("Einde mnObjectOverzichtVerversen")
        Else


            ToLog("mnObjectOverzichtVerversen Source=" & gsDBSourceWerk)


            ' If the working database file is missing, nothing is loaded and btnSend is left as it
            ' was.
            If System.IO.File.Exists(gsDBSourceWerk) = True Then
                ToLog("mnObjectOverzichtVerversen Bestaat!")


                Dim bTMRUIT As Boolean = tmrVerversenObjectenOverzicht.Enabled
                tmrVerversenObjectenOverzicht.Enabled = False


                Cursor.Current = Cursors.WaitCursor
                Application.DoEvents()
                ' The shared connection is pointed at the working database before LoadDbItems
                ' reads from it.
                dbSetConnection(gsDBSourceWerk)
                Application.DoEvents()
                LoadDbItems()
                Cursor.Current = Cursors.Default
                Application.DoEvents()
                btnSend.Enabled = True
                tmrVerversenObjectenOverzicht.Enabled = bTMRUIT

            End If
            ToLog("Einde mnObjectOverzichtVerversen")
        End If


    End Sub

    Private Sub tmrVerversenObjectenOverzicht_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrVerversenObjectenOverzicht.Tick
        'Maak een kopie van de database naar de programmadirectory, indien dit bestand nog niet bestaat
        'Wel: deze procedure starten

        ToLog("tmrVerversenObjectenOverzicht start gbVerversenObjectenOverzicht=" & gbVerversenObjectenOverzicht.ToString)

        ' When a refresh is already marked as running, the timer is retried every 500 ms; that
        ' short interval stays until VerversenObjectenOverzichtSetTimers sets it again.
        tmrVerversenObjectenOverzicht.Enabled = False
        If gbVerversenObjectenOverzicht Then
            tmrVerversenObjectenOverzicht.Interval = 500
            tmrVerversenObjectenOverzicht.Enabled = True
        Else

            ToLog("tmrVerversenObjectenOverzicht start 2 gsModusPlanningDef=" & gsModusPlanningDef & ", gsModusPlanningViaConfig=" & gsModusPlanningViaConfig)

            'Norratec planning nog niet bijna operationeel?
            If gsModusPlanningDef = "1" And gsModusPlanningViaConfig = "1" Then
                Dim lTimeNow As Integer
                ' The clock time becomes an HHmm number, for example 14:07 gives 1407.
                lTimeNow = CInt(Format(Date.Now, "HHmm"))
                Dim s5voor As Integer
                Dim s5Na As Integer

                s5voor = -1
                s5Na = -1
                On Error Resume Next
                ' For a planning time of 06:00 the window is 555 to 605. If the time cannot be
                ' parsed, both values stay -1 and no window is checked.
                s5voor = CInt(Format(CDate(gsNorratecPlanningTijd).AddMinutes(-5), "HHmm"))
                s5Na = CInt(Format(CDate(gsNorratecPlanningTijd).AddMinutes(5), "HHmm"))
                On Error GoTo 0
                ' The window is skipped when it crosses midnight: a time of 00:02 gives 2357 and
                ' 7, and s5Na is then not greater than s5voor.
                If s5voor > 0 And s5Na > 0 And s5Na > s5voor Then
                    If lTimeNow >= s5voor And lTimeNow <= s5Na Then
                        'Verversen niet doen
                        tmrVerversenObjectenOverzicht.Enabled = True
                        ToLog("tmrVerversenObjectenOverzicht: Planning NORRATEC bijna actief, geen kopie maken!")
                        Exit Sub
                    End If
                End If
            End If

            ToLog("tmrVerversenObjectenOverzicht starten: maak een kopie van de database aan")

            ' The start time is only recorded when the flag changes from inactive to active, so it
            ' keeps the first start if the flag is already set.
            If Not tmrVerversenObjectenOverzichtActive Then
                tmrVerversenObjectenOverzichtActiveStart = Now
            End If

            tmrVerversenObjectenOverzichtActive = True
            frmHoofdmenu.btnSend.Enabled = False
            Application.DoEvents()

            'Kopie aanmaken en laden
            ToLog("tmrVerversenObjectenOverzicht call mnObjectOverzichtVerversen_Click")
            ' The handler is called directly; it saves the timer state, which is off at this
            ' point, and restores it as off.
            mnObjectOverzichtVerversen_Click(sender, e)
            ToLog("tmrVerversenObjectenOverzicht call mnObjectOverzichtVerversen_Click UIT")

            'Herstarten van de Timers
            VerversenObjectenOverzichtSetTimers()
            'Drempel instellen
            ToLog("Flag database copy FALSE")
            tmrVerversenObjectenOverzichtActive = False
            'enable button send
            frmHoofdmenu.btnSend.Enabled = True
            'Herstart tmr
            ToLog("tmrVerversenObjectenOverzicht weer herstarten")
            ' The timer is switched on here whatever VerversenObjectenOverzichtSetTimers decided,
            ' using the interval that was last set.
            tmrVerversenObjectenOverzicht.Enabled = True
            ToLog("tmrVerversenObjectenOverzicht Einde")
        End If

    End Sub


    ''' <summary>
    ''' The setting is in minutes: "10" gives 600000 ms. The timer stays off in comm or service
    ''' mode, when the database mode is overruled, or when the setting is empty, "0" or cannot be
    ''' converted.
    ''' </summary>
    Public Sub VerversenObjectenOverzichtSetTimers()
        'verversen database tbv de overzicht in mnHistoryLiftObjectVerzenden
        'Als de commclient operationeel is: niets doen!
        If gbCommModus Or gbStartFromService Then
            Exit Sub
        End If


        frmHoofdmenu.tmrVerversenObjectenOverzicht.Enabled = False
        If gsOverruleModusDatabase <> "1" And gsVerversenObjectenOverzicht.Trim <> "" And gsVerversenObjectenOverzicht.Trim <> "0" Then
            Dim lSeconds As Long
            lSeconds = -1
            Try
                lSeconds = CLng(gsVerversenObjectenOverzicht) * 60 * 1000
            Catch ex As Exception
            End Try


            If lSeconds > 0 Then
                frmHoofdmenu.tmrVerversenObjectenOverzicht.Interval = lSeconds
                frmHoofdmenu.tmrVerversenObjectenOverzicht.Enabled = True
            End If
        End If
    End Sub


    Private Sub mnWijzigingOpmerkingbestanden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnWijzigingOpmerkingbestanden.Click
        frmWijzigingBestanden.ShowDialog()
    End Sub

End Class
