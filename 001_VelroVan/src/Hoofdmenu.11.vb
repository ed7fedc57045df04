' Builds an encrypted .ISH file of historic measurement values for one object, read from an export
' database that is either SQL Server or an Access file opened through OleDb.
' MaakHistorischeWaarden deletes any earlier file and checks global settings and the
' inspection-round exclusion list. It then builds a parameterized filter that leaves out listed
' inspections, reads the newest DatumOpname, reads all matching rows sorted by the grouping column
' and date, and passes that DataSet and the newest date to MaakHistorischeWaardenSub. The writer
' emits header lines and pipe-separated records, then encrypts the file. Both methods read
' gsHistorischTechniek, so the query's sort order and the writer's grouping key must stay in step.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Text
Imports CryptoText.PBE
Imports System.Security.Permissions
Imports MideRen
Imports InspectorWindowsControlLibrary.NetValueBox
Imports InspectorClassLibrary

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result is set to True at the start and no statement changes it, so every exit returns
    ''' True, including the early exits and the read-failure exits; callers can only tell whether
    ''' output exists by checking for the .ISH file.
    ''' </summary>
    Public Function MaakHistorischeWaarden(ByVal lsIDDatabase As String, ByVal lsFileNoExtBasis As String, ByVal lsMapToCopy As String, ByVal lsFileNoExt As String, ByVal lsIDLoopronde As String) As Boolean
        Dim lsSQLQuery As String
        Dim lsDatumOpnameLast As String
        Dim lsAddQuery As String
        Dim iCtr As Integer
        Dim lbConnected As Boolean = False
        Dim lbConnectedMessage As Boolean = False

        MaakHistorischeWaarden = True

        ToLog("Start MaakHistorischeWaarden")

        'Verwijder een reeds bestaand ISH bestand
        System.IO.File.Delete(lsMapToCopy & lsFileNoExt & ".ISH")

        ' The delete above runs before every check, so any early exit leaves no .ISH file from an
        ' earlier run at this path; File.Delete raises no error when the file is absent.
        ToLog("Controles uitvoeren of doorgegaan mag worden")
        'VelroVan, moet deze actief zijn
        If Not (gsModusDatabase = "1" Or gsModusCredo = "1") Then
            ' Unless one of the two mode settings is "1", no history is produced.
            Exit Function
        End If
        ' Work continues only for database type "1" (SQL Server) or when the Access file named by
        ' gsDirExportDBLRSManager exists; any other type with a missing file stops here.
        If Not (gsExportDBLRSManagerType = "1" OrElse System.IO.File.Exists(gsDirExportDBLRSManager)) Then
            Exit Function
        End If
        ' An object ID that is empty or only spaces stops the call; this value is the @IDObject
        ' filter of both queries below.
        If (lsIDDatabase.Trim = "") Then
            Exit Function
        End If

        'Controle of de inspectieronde wel meegestuurd moet worden
        ToLog("Controle of voor deze Inspectieronde ID historische waarden NIET meegestuurd moeten worden")
        ToLog("giNrHistNietMeeBij=" & giNrHistNietMeeBij)
        ToLog("lsIDLoopronde=" & lsIDLoopronde)
        Dim lbHistorischMeesturen As Boolean = True
        ' gsHistNietMeeBij is read 1-based, from 1 to giNrHistNietMeeBij, and both sides are
        ' trimmed and lowercased, so a round " R12 " matches an entry "r12".
        If giNrHistNietMeeBij > 0 Then
            For iCtr = 1 To giNrHistNietMeeBij
                ToLog("   > =" & gsHistNietMeeBij(iCtr).ID)
                If (gsHistNietMeeBij(iCtr).ID.ToLower.Trim = lsIDLoopronde.ToLower.Trim) Then
                    lbHistorischMeesturen = False
                    Exit For
                End If
            Next
        End If
        ToLog("Resultaat=" & lbHistorischMeesturen.ToString)
        ' A listed round returns here before any database access, so no .ISH file exists
        ' afterwards.
        If lbHistorischMeesturen = False Then Exit Function

        '************************************************
        '* Bepaal laatste meting
        '************************************************
        ' Kies database
        Dim lsFileDBLRSManagerIniFileName As String = gsDirConfigPocketLRS & "lrsmanager.ini"
        '  - Database naam
        Dim lsTableName As String = "Resultaten"
        ' The table name comes from key TabelResultaten in section Export of lrsmanager.ini, with
        ' "Resultaten" passed as the fallback; it is concatenated into every query text because a
        ' table name cannot be a parameter.
        With New iniFile(lsFileDBLRSManagerIniFileName)
            lsTableName = .GetString("Export", "TabelResultaten", lsTableName)
        End With
        ToLog("lsTabelResultaten=" & lsTableName)

        '*******************************
        '* Bepaal Add Query
        '*******************************
        lsAddQuery = ""
        ' Each non-empty ID in gsHistDataNietVan (1-based) adds "IDInspec<>@IDInspecN", where N is
        ' the list count before the add, so placeholder names and values stay aligned; entries
        ' "A", "", "B" give "IDInspec<>@IDInspec0 AND IDInspec<>@IDInspec1" with values A and B.
        Dim loAddWaarden As New List(Of String)
        If giNrHistDataNietVan > 0 Then
            For iCtr = 1 To giNrHistDataNietVan
                If Not (gsHistDataNietVan(iCtr).ID = "") Then
                    If (lsAddQuery <> "") Then lsAddQuery = lsAddQuery + " AND "
                    lsAddQuery = lsAddQuery & "IDInspec<>@IDInspec" & loAddWaarden.Count
                    loAddWaarden.Add(gsHistDataNietVan(iCtr).ID)
                End If
            Next
        End If

        '*********************************
        '* Laatste inspectiedatum
        '*********************************
        ToLog("Bepaal laatste inspectiedatum")

        ' DISTINCT with descending order puts the newest inspection date in row 0; only that row
        ' is used.
        If lsAddQuery <> "" Then
            lsSQLQuery = "Select DISTINCT DatumOpname from " & lsTableName & " Where IDObject=@IDObject AND " & lsAddQuery & " Order By DatumOpname Desc"
        Else
            lsSQLQuery = "Select DISTINCT DatumOpname from " & lsTableName & " Where IDObject=@IDObject Order By DatumOpname Desc"
        End If

        ToLog("SQLQuery=" & lsSQLQuery)
        ' Stays empty when the object has no rows; the writer then compares each row's date
        ' against an empty string.
        lsDatumOpnameLast = ""
        'SQL Server
        If gsExportDBLRSManagerType = "1" Then

            Dim oConnectEmailSQL As New SqlClient.SqlConnection
            Dim oDSEmailSQL As New DataSet
            Dim oDACT As SqlClient.SqlDataAdapter

            SyncLock oConnectEmailSQL

                Dim ldat As DateTime = DateTime.Now

                ' Login type "1" uses a SQL login with user and password; any other value uses
                ' Windows integrated security.
                If gsExportDBLRSManagerSQLServerLoginType = "1" Then
                    oConnectEmailSQL.ConnectionString = "Data Source=" & gsExportDBLRSManagerSQLServer & ";Initial Catalog=" & gsExportDBLRSManagerDatabase & ";User Id=" & gsExportDBLRSManagerSQLServerLogin & ";Password=" & gsExportDBLRSManagerSQLServerPassword & ";"
                Else
                    oConnectEmailSQL.ConnectionString = "Data Source=" & gsExportDBLRSManagerSQLServer & ";Initial Catalog=" & gsExportDBLRSManagerDatabase & ";Integrated Security=True"
                End If

                ' The builder re-parses the connection string so the password can be masked before
                ' logging, while the live connection keeps the real one.
                Dim loLogConnectie As New SqlClient.SqlConnectionStringBuilder(oConnectEmailSQL.ConnectionString)
                If loLogConnectie.Password <> "" Then loLogConnectie.Password = "*****"
                ToLog("oConnectEmailSQL.ConnectionString=" & loLogConnectie.ConnectionString)

                'Open connectie
                Do Until lbConnected

                    ' Seconds is only the seconds component of the span, but within the 30-second
                    ' limit below it equals the whole elapsed seconds; the waiting message appears
                    ' at most once.
                    If lbConnectedMessage = False And DateTime.Now.Subtract(ldat).Seconds > 5 Then
                        lbConnectedMessage = True
                        'Wachten op verbinding met database
                        frmHoofdmenu.StatusText(TEKST(50) & " " & gsExportDBLRSManagerSQLServer, False, True)
                    End If
                    ' After half a minute the read below reports the database as unreachable.
                    If DateTime.Now.Subtract(ldat).TotalSeconds > 30 Then Exit Do

                    ' Open is retried immediately with no pause, and each failure is logged, until
                    ' it succeeds or 30 seconds pass.
                    Try
                        'Database openen
                        oConnectEmailSQL.Open()
                        lbConnected = True
                    Catch ex As Exception
                        ToLog("Error=" & ex.Message.ToString)
                    End Try
                Loop

                ToLog("Laadt data")
                ' Reached even when the loop timed out; a DataAdapter opens a closed connection
                ' itself during Fill, so Fill is then one last connection attempt.
                oDACT = New SqlClient.SqlDataAdapter(lsSQLQuery, oConnectEmailSQL)
                ' SqlClient binds parameters by name, so these names must match the placeholders
                ' written into lsSQLQuery.
                oDACT.SelectCommand.Parameters.AddWithValue("@IDObject", lsIDDatabase)
                For iCtr = 0 To loAddWaarden.Count - 1
                    oDACT.SelectCommand.Parameters.AddWithValue("@IDInspec" & iCtr, loAddWaarden(iCtr))
                Next
                Try
                    'Data ophalen
                    oDACT.Fill(oDSEmailSQL)
                Catch ex As Exception
                    ToLog("Leesfout: MaakHistorischeWaarden SQL Server Database " & gsExportDBLRSManagerSQLServer & " niet te verbinden!")
                    'Status bijwerken
                    frmHoofdmenu.StatusText(TEKST(1807), False, True)
                    oConnectEmailSQL.Close()
                    ' The function result stays True at this exit.
                    Exit Function
                End Try
                ' Tables(0) exists here because a successful Fill of a SELECT always creates one
                ' table, even with zero rows.
                ToLog("Database geopend. Aantal records=" & oDSEmailSQL.Tables(0).Rows.Count)
                If oDSEmailSQL.Tables(0).Rows.Count = 0 Then
                    'Geen resultaten
                Else
                    ' The value is converted to String through the late binding that Option Strict
                    ' Off allows; the writer converts each row's date the same way, so their
                    ' comparison is between texts in the same format.
                    lsDatumOpnameLast = oDSEmailSQL.Tables(0).Rows(0).Item("datumopname")
                End If

                'DataSet verwijderen
                Try
                    ' Cleanup errors are ignored so they cannot stop the second query.
                    oDSEmailSQL.Dispose()
                    oConnectEmailSQL.Close()
                    oConnectEmailSQL.Dispose()
                    oDACT.Dispose()
                Catch ex As Exception
                End Try

            End SyncLock

            'ACCESS Database
        Else

            ' Same date query through OleDb against the Access file.
            Dim oCMD As New System.Data.OleDb.OleDbCommand(lsSQLQuery)
            Dim oDS As New DataSet
            Dim oDBAdapter As New OleDbDataAdapter
            Dim oConnection As New OleDb.OleDbConnection
            Dim ldat As DateTime = DateTime.Now

            SyncLock oConnection

                'Connectie
                If gsAccessConnection = "1" Then
                    ' gsAccessConnection "1" selects the ACE 12.0 provider; anything else uses Jet
                    ' 4.0.
                    oConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;" & "User ID=Admin;Data Source=" & gsDirExportDBLRSManager
                Else
                    oConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "User ID=Admin;Data Source=" & gsDirExportDBLRSManager
                End If

                'Open connectie
                Do Until lbConnected

                    If lbConnectedMessage = False And DateTime.Now.Subtract(ldat).Seconds > 5 Then
                        lbConnectedMessage = True
                        'Wachten op verbinding met database
                        frmHoofdmenu.StatusText(TEKST(50) & " " & gsDirExportDBLRSManager, False, True)
                    End If
                    ' After half a minute the read below reports the database as unreachable.
                    If DateTime.Now.Subtract(ldat).TotalSeconds > 30 Then Exit Do

                    ' Unlike the SQL Server loop, failed opens here are swallowed without logging.
                    Try
                        'Database openen
                        oConnection.Open()
                        lbConnected = True
                    Catch
                    End Try
                Loop

                'OleDb query
                oCMD.CommandType = CommandType.Text
                oCMD.Connection = oConnection
                oDBAdapter.SelectCommand = oCMD
                ' OleDb binds parameters by position, not by name, so they must be added in the
                ' order their placeholders appear in the query: @IDObject first, then @IDInspec0
                ' upward.
                oCMD.Parameters.AddWithValue("@IDObject", lsIDDatabase)
                For iCtr = 0 To loAddWaarden.Count - 1
                    oCMD.Parameters.AddWithValue("@IDInspec" & iCtr, loAddWaarden(iCtr))
                Next

                Dim oCMDBLD As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(oDBAdapter)

                Try
                    'Data ophalen
                    oDBAdapter.Fill(oDS)
                Catch
                    ' Here the date query failed, so no .ISH file is made and the status text
                    ' reports the database as unreachable.
                    ToLog("Leesfout: MaakHistorischeWaarden Database " & gsDirExportDBLRSManager & " niet te verbinden!")
                    'Status bijwerken
                    frmHoofdmenu.StatusText(TEKST(1807), False, True)
                    oConnection.Close()
                    Exit Function
                End Try
                ToLog("Database geopend. Aantal records=" & oDS.Tables(0).Rows.Count)
                If oDS.Tables(0).Rows.Count = 0 Then
                    'Geen resultaten
                Else
                    lsDatumOpnameLast = oDS.Tables(0).Rows(0).Item("datumopname")
                End If

                'DataSet verwijderen
                Try
                    oDS.Dispose()
                    oConnection.Close()
                    oCMD.Dispose()
                    oDBAdapter.Dispose()
                Catch
                End Try


            End SyncLock

        End If
        ' lsAddQuery is logged to show which inspections were excluded from both queries.
        ToLog("lsDatumOpnameLast=" & lsDatumOpnameLast)
        ToLog("lsAddQuery=" & lsAddQuery)

        'Historische waarden meezenden. Bepalen welke meting
        If lsAddQuery <> "" Then
            ' Sorting by the grouping column first and DatumOpname descending second puts each
            ' key's newest row first, which the writer relies on when it writes only the first row
            ' per key; values other than CODE or IDPARA group by ID.
            Select Case gsHistorischTechniek.ToUpper
                Case "CODE"
                    lsSQLQuery = "Select * from " & lsTableName & " Where IDObject=@IDObject AND " & lsAddQuery & " Order By Code,DatumOpname Desc"

                Case "IDPARA"
                    lsSQLQuery = "Select * from " & lsTableName & " Where IDObject=@IDObject AND " & lsAddQuery & " Order By IDPara,DatumOpname Desc"

                Case Else
                    lsSQLQuery = "Select * from " & lsTableName & " Where IDObject=@IDObject AND " & lsAddQuery & " Order By ID,DatumOpname Desc"

            End Select
        Else
            Select Case gsHistorischTechniek.ToUpper
                Case "CODE"
                    lsSQLQuery = "Select * from " & lsTableName & " Where IDObject=@IDObject Order By Code,DatumOpname Desc"

                Case "IDPARA"
                    lsSQLQuery = "Select * from " & lsTableName & " Where IDObject=@IDObject Order By IDPara,DatumOpname Desc"

                Case Else
                    lsSQLQuery = "Select * from " & lsTableName & " Where IDObject=@IDObject Order By ID,DatumOpname Desc"

            End Select
        End If

        ' Same exclusion filter and parameters as the date query, so the newest date and the rows
        ' come from the same set.
        ToLog("SQLQuery=" & lsSQLQuery)

        'SQL Server
        If gsExportDBLRSManagerType = "1" Then

            Dim oConnectEmailSQL As New SqlClient.SqlConnection
            Dim oDSEmailSQL As New DataSet
            Dim oDACT As SqlClient.SqlDataAdapter

            SyncLock oConnectEmailSQL

                ' lbConnected and lbConnectedMessage carry over from the first query and are not
                ' reset, so when the first connection opened, the loop below is skipped and Fill
                ' opens this new connection itself; this loop also has no 30-second exit.
                Dim ldat As DateTime = DateTime.Now

                If gsExportDBLRSManagerSQLServerLoginType = "1" Then
                    oConnectEmailSQL.ConnectionString = "Data Source=" & gsExportDBLRSManagerSQLServer & ";Initial Catalog=" & gsExportDBLRSManagerDatabase & ";User Id=" & gsExportDBLRSManagerSQLServerLogin & ";Password=" & gsExportDBLRSManagerSQLServerPassword & ";"
                Else
                    oConnectEmailSQL.ConnectionString = "Data Source=" & gsExportDBLRSManagerSQLServer & ";Initial Catalog=" & gsExportDBLRSManagerDatabase & ";Integrated Security=True"
                End If

                'Open connectie
                Do Until lbConnected

                    If lbConnectedMessage = False And DateTime.Now.Subtract(ldat).Seconds > 5 Then
                        lbConnectedMessage = True
                        'Wachten op verbinding met database
                        frmHoofdmenu.StatusText(TEKST(50) & " " & gsExportDBLRSManagerSQLServer, False, True)
                    End If

                    Try
                        'Database openen
                        oConnectEmailSQL.Open()
                        lbConnected = True
                    Catch

                    End Try
                Loop

                ' Fill opens the connection if it is still closed and closes it again afterwards.
                oDACT = New SqlClient.SqlDataAdapter(lsSQLQuery, oConnectEmailSQL)
                oDACT.SelectCommand.Parameters.AddWithValue("@IDObject", lsIDDatabase)
                For iCtr = 0 To loAddWaarden.Count - 1
                    oDACT.SelectCommand.Parameters.AddWithValue("@IDInspec" & iCtr, loAddWaarden(iCtr))
                Next
                Try
                    'Data ophalen
                    oDACT.Fill(oDSEmailSQL)
                Catch ex As Exception
                    ToLog("Leesfout: MaakHistorischeWaarden SQL Server Database " & gsExportDBLRSManagerSQLServer & " niet te verbinden!")
                    'Status bijwerken
                    frmHoofdmenu.StatusText(TEKST(1807), False, True)
                    ' A read failure ends the call here with no .ISH file, because the earlier
                    ' delete already removed any old one.
                    Exit Function
                End Try

                ToLog("Database geopend. Aantal records=" & oDSEmailSQL.Tables(0).Rows.Count)
                If oDSEmailSQL.Tables(0).Rows.Count = 0 Then
                    'Geen resultaten
                Else
                    ' With zero rows the writer is not called, so no file is created for an object
                    ' without history.
                    MaakHistorischeWaardenSub(lsMapToCopy, lsFileNoExt, oDSEmailSQL, lsDatumOpnameLast)
                End If

                'DataSet verwijderen
                Try
                    oDSEmailSQL.Dispose()
                    oConnectEmailSQL.Close()
                    oConnectEmailSQL.Dispose()
                    oDACT.Dispose()
                Catch ex As Exception
                End Try

            End SyncLock

            'ACCESS Database
        Else

            'Declaraties
            Dim oCMD As New System.Data.OleDb.OleDbCommand(lsSQLQuery)
            ' Second OleDb read, using the same pattern as the date query.
            Dim oDS As New DataSet
            Dim oDBAdapter As New OleDbDataAdapter
            Dim oConnection As New OleDb.OleDbConnection
            Dim ldat As DateTime = DateTime.Now

            SyncLock oConnection

                'Connectie
                If gsAccessConnection = "1" Then
                    oConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;" & "User ID=Admin;Data Source=" & gsDirExportDBLRSManager
                Else
                    oConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "User ID=Admin;Data Source=" & gsDirExportDBLRSManager
                End If

                'Open connectie
                Do Until lbConnected

                    ' As in the SQL Server branch, the connection flags are left over from the
                    ' first query, so this loop only runs when the first open never succeeded.
                    If lbConnectedMessage = False And DateTime.Now.Subtract(ldat).Seconds > 5 Then
                        lbConnectedMessage = True
                        'Wachten op verbinding met database
                        frmHoofdmenu.StatusText(TEKST(50) & " " & gsDirExportDBLRSManager, False, True)
                    End If

                    Try
                        'Database openen
                        oConnection.Open()
                        lbConnected = True
                    Catch
                    End Try
                Loop

                'OleDb query
                oCMD.CommandType = CommandType.Text
                oCMD.Connection = oConnection
                oDBAdapter.SelectCommand = oCMD
                ' Positional binding again: @IDObject must be added before the exclusion values,
                ' matching their order in the WHERE clause.
                oCMD.Parameters.AddWithValue("@IDObject", lsIDDatabase)
                For iCtr = 0 To loAddWaarden.Count - 1
                    oCMD.Parameters.AddWithValue("@IDInspec" & iCtr, loAddWaarden(iCtr))
                Next

                Dim oCMDBLD As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(oDBAdapter)

                Try
                    'Data ophalen
                    oDBAdapter.Fill(oDS)
                Catch
                    ToLog("Leesfout: MaakHistorischeWaarden Database " & gsDirExportDBLRSManager & " niet te verbinden!")
                    'Status bijwerken
                    frmHoofdmenu.StatusText(TEKST(1807), False, True)
                    ' Ends with no .ISH file, for the same reason as the SQL Server read failure.
                    Exit Function
                End Try

                ToLog("Database geopend. Aantal records=" & oDS.Tables(0).Rows.Count)
                If oDS.Tables(0).Rows.Count = 0 Then
                    'Geen resultaten
                Else
                    ' lsDatumOpnameLast is passed so the writer can limit deviation flags to the
                    ' newest inspection.
                    MaakHistorischeWaardenSub(lsMapToCopy, lsFileNoExt, oDS, lsDatumOpnameLast)

                End If

                'DataSet verwijderen
                Try
                    oDS.Dispose()
                    oConnection.Close()
                    oCMD.Dispose()
                    oDBAdapter.Dispose()
                Catch
                End Try

            End SyncLock

        End If
        ' The log marks the end of every run that passed all checks, whether or not a file was
        ' written.
        ToLog("EINDE MaakHistorischeWaarden")

    End Function

    'Historische waarden apart schrijven
    Public Sub MaakHistorischeWaardenSub(ByVal lsMapToCopy As String, ByVal lsFileNoExt As String, ByRef oDataset As System.Data.DataSet, ByVal lsDatumInspectieLast As String)

        ' Expects rows sorted by the grouping key and then by date descending; each key gets one
        ' line for its newest row, plus one more line for every row flagged as a deviation.
        Dim lsDatum, lsDate, lsTime, lsCode, lsWaarde1, lsWaarde2, lsResultaat, lsEenheid, lsOpmerking, lsActie, lsParameterNaam, lsAssembly, lsInspectie As String
        Dim lsIDPara, lsX, lsY, lsZ, lsHDOP, lsSAT As String
        Dim lsRecord As String
        Dim lsID As String
        Dim lsIDLrs, lsIDMpt, lsIDMpt2, lsIDMpt3, lsIDMpt4, lsIDMpt5 As String
        Dim lsDisapproved As String

        Dim lsDisapprovedSpec As String
        ' FileMode.Create truncates any existing file of the same name.
        Dim sFilestream = New FileStream(lsMapToCopy & lsFileNoExt & ".ISH", FileMode.Create, FileAccess.Write)
        Dim oSW = New StreamWriter(sFilestream)

        oSW.WriteLine(lsFileNoExt)

        'Schrijf header gegevens
        Select Case gsHistorischTechniek.ToUpper
            Case "CODE"
                oSW.WriteLine("CODE")

            Case "IDPARA"
                oSW.WriteLine("IDPARA")

            Case Else
                oSW.WriteLine("")

        End Select

        'Afwijkingen meesturen
        If (gsHistorischAfwMeesturen <> "1") Then
            oSW.WriteLine("#1#")
        End If

        ' The previous key starts empty, so a first row whose key is also empty is written only if
        ' it is a deviation.
        Dim lsIDorCodePrevious As String = ""
        Dim iCtr As Integer

        For iCtr = 0 To oDataset.Tables(0).Rows.Count - 1

            ' Every field is reset per row so that a failed read below leaves "" instead of the
            ' previous row's value.
            lsDatum = ""
            lsID = ""
            lsIDLrs = ""
            lsIDMpt = ""
            lsIDMpt2 = ""
            lsIDMpt3 = ""
            lsIDMpt4 = ""
            lsIDMpt5 = ""
            lsIDPara = ""
            lsDate = ""
            lsTime = ""
            lsCode = ""
            lsWaarde2 = ""
            lsWaarde1 = ""
            lsX = ""
            lsY = ""
            lsZ = ""
            lsHDOP = ""
            lsSAT = ""
            lsResultaat = ""
            lsEenheid = ""
            lsActie = ""
            lsOpmerking = ""
            lsParameterNaam = ""
            lsAssembly = ""
            lsInspectie = ""
            lsDisapproved = ""

            ' A missing column or a failed conversion, such as DBNull in a column read without
            ' ToString, skips only that assignment and keeps the empty string; columns read with
            ' ToString turn DBNull into "".
            On Error Resume Next

            lsDatum = oDataset.Tables(0).Rows(iCtr).Item("datumopname")
            lsID = oDataset.Tables(0).Rows(iCtr).Item("ID")
            lsIDLrs = oDataset.Tables(0).Rows(iCtr).Item("IDLrs")
            lsIDMpt = oDataset.Tables(0).Rows(iCtr).Item("IDMpt")
            lsIDMpt2 = oDataset.Tables(0).Rows(iCtr).Item("IDMpt2")
            lsIDMpt3 = oDataset.Tables(0).Rows(iCtr).Item("IDMpt3")
            lsIDMpt4 = oDataset.Tables(0).Rows(iCtr).Item("IDMpt4")
            lsIDMpt5 = oDataset.Tables(0).Rows(iCtr).Item("IDMpt5")
            lsIDPara = oDataset.Tables(0).Rows(iCtr).Item("IDPara")
            lsDate = oDataset.Tables(0).Rows(iCtr).Item("Date").ToString
            lsTime = oDataset.Tables(0).Rows(iCtr).Item("Time").ToString
            lsCode = oDataset.Tables(0).Rows(iCtr).Item("Code")
            lsWaarde2 = oDataset.Tables(0).Rows(iCtr).Item("Waarde2").ToString
            lsWaarde1 = oDataset.Tables(0).Rows(iCtr).Item("Waarde1").ToString
            lsX = oDataset.Tables(0).Rows(iCtr).Item("X").ToString
            lsY = oDataset.Tables(0).Rows(iCtr).Item("Y").ToString
            lsZ = oDataset.Tables(0).Rows(iCtr).Item("Z").ToString
            lsHDOP = oDataset.Tables(0).Rows(iCtr).Item("HDOP").ToString
            lsSAT = oDataset.Tables(0).Rows(iCtr).Item("SAT").ToString
            lsResultaat = oDataset.Tables(0).Rows(iCtr).Item("Resultaat").ToString
            lsEenheid = oDataset.Tables(0).Rows(iCtr).Item("Eenheid").ToString
            lsActie = oDataset.Tables(0).Rows(iCtr).Item("Acties").ToString
            lsOpmerking = oDataset.Tables(0).Rows(iCtr).Item("Opmerking").ToString
            lsParameterNaam = oDataset.Tables(0).Rows(iCtr).Item("Parameter").ToString
            lsAssembly = oDataset.Tables(0).Rows(iCtr).Item("Assembly").ToString
            lsInspectie = oDataset.Tables(0).Rows(iCtr).Item("Inspection").ToString
            lsDisapproved = oDataset.Tables(0).Rows(iCtr).Item("Disapproved").ToString

            ' Normal error handling resumes so the record building below raises errors as usual.
            On Error GoTo 0

            ' "0" means no deviation; "&1" marks a row that is written even when its key repeats.
            lsDisapprovedSpec = "0"

            'Afwijkingen opnemen
            If (gsHistorischAfwOpnemen = "1") Then

                Dim lbAfwijking As Boolean = True

                ' When gsHistorischAfwMeesturen is not "1", only rows whose date text equals the
                ' newest inspection date can be flagged; otherwise rows of any date can.
                If (gsHistorischAfwMeesturen <> "1") Then
                    'Afwijkingen e.d. meesturen
                    If (lsDatum <> lsDatumInspectieLast) Then
                        lbAfwijking = False
                    End If
                End If

                If (lbAfwijking = True) Then

                    'Opmerking opnemen
                    If (lsOpmerking <> "" And gsHistorischAfwOpm = "1") Then
                        ' The three checks do not add up: any one of them that holds sets the flag
                        ' to "&1".
                        lsDisapprovedSpec = "&1"
                    End If

                    'Actie opnemen
                    If (lsActie <> "" And gsHistorischAfwActie = "1") Then
                        lsDisapprovedSpec = "&1"
                    End If

                    'Resultaat opnemen
                    If (lsDisapproved = "1" And gsHistorischAfwResultaten = "1") Then
                        lsDisapprovedSpec = "&1"
                    End If

                End If

            End If

            ' Record layout after the key: date|Date|Time|type and values|deviation
            ' flag|parameter|assembly|inspection|.
            lsRecord = lsDatum & "|" & lsDate & "|" & lsTime & "|"

            ' The type tag picks the first match: XY when any coordinate is non-blank
            ' (X#Y#Z#HDOP#SAT), 8 when Waarde2 is non-blank (result and unit#Waarde2#Waarde1), OV
            ' for a result alone, ONB otherwise; Resultaat "12" with Eenheid "mm" gives "OV|12
            ' mm", and with an empty unit the outer Trim leaves "OV|12".
            If ((lsX.Trim <> "") Or (lsY.Trim <> "") Or (lsZ.Trim <> "")) Then
                lsRecord = lsRecord & "XY|" & lsX.Trim & "#" & lsY.Trim & "#" & lsZ.Trim & "#" & lsHDOP.Trim & "#" & lsSAT.Trim
            Else
                If (lsWaarde2.Trim <> "") Then
                    lsRecord = lsRecord & "8|" & Trim(lsResultaat.Trim & " " & lsEenheid.Trim) & "#" & lsWaarde2.Trim & "#" & lsWaarde1.Trim
                Else
                    If (lsResultaat.Trim <> "") Then
                        lsRecord = lsRecord & "OV|" & Trim(lsResultaat.Trim & " " & lsEenheid.Trim)
                    Else
                        lsRecord = lsRecord & "ONB|"
                    End If
                End If
            End If

            If lsActie <> "" Then
                ' An action is appended after label TEKST(1824) when actions are always added, or
                ' when the row is a deviation and action deviations are enabled.
                If (gsHistorischActieToevoegen = "1" Or (gsHistorischAfwActie = "1" And lsDisapprovedSpec = "&1")) Then
                    lsRecord = lsRecord & " " & TEKST(1824) & " " & lsActie
                End If
            End If

            If (lsOpmerking <> "") Then
                ' The remark follows the same rule with its own settings and label TEKST(1825), so
                ' it comes after any action in the same field.
                If (gsHistorischOpmerkingToevoegen = "1" Or (gsHistorischAfwOpm = "1" And lsDisapprovedSpec = "&1")) Then
                    lsRecord = lsRecord & " " & TEKST(1825) & " " & lsOpmerking
                End If
            End If

            ' Closes the values field; the action and remark text above stay inside it.
            lsRecord = lsRecord & "|"

            lsRecord = lsRecord & lsDisapprovedSpec & "|"

            ' An empty assembly becomes the fixed text TEKST(1957); otherwise the name is prefixed
            ' with TEKST(1958).
            If (lsAssembly = "") Then
                lsAssembly = TEKST(1957)
            Else
                lsAssembly = TEKST(1958) & " " & lsAssembly
            End If
            lsRecord = lsRecord & lsParameterNaam & "|" & lsAssembly & "|" & lsInspectie & "|"

            'Schrijven in bestand
            Select Case gsHistorischTechniek.ToUpper
                ' Rows with an empty code are skipped and leave the previous key unchanged; for
                ' codes A (newest), A (older, deviation), B, the lines written are newest A, older
                ' A, and B.
                Case "CODE"
                    If (lsCode <> "") Then
                        If ((lsIDorCodePrevious <> lsCode) Or (lsDisapprovedSpec = "&1")) Then
                            oSW.WriteLine(lsCode & "|" & lsRecord)
                        End If
                        lsIDorCodePrevious = lsCode
                    End If

                Case "IDPARA"
                    ' IDPARA and ID grouping write rows with empty keys too, using the same
                    ' change-or-deviation rule.
                    If ((lsIDorCodePrevious <> lsIDPara) Or (lsDisapprovedSpec = "&1")) Then
                        oSW.WriteLine(lsIDPara & "|" & lsRecord)
                    End If
                    lsIDorCodePrevious = lsIDPara

                Case Else
                    If ((lsIDorCodePrevious <> lsID) Or (lsDisapprovedSpec = "&1")) Then
                        oSW.WriteLine(lsID & "|" & lsRecord)
                    End If
                    lsIDorCodePrevious = lsID

            End Select

        Next

        ' Closing the writer flushes its buffer; the stream is closed afterwards, and
        ' DeEncryptFile needs the file complete on disk.
        oSW.Close()
        sFilestream.Close()
        ToLog("Einde data schrijven")

        'Encrypteer bestand *********************************************************
        If DeEncryptFile(lsMapToCopy & lsFileNoExt & ".ISH", "ENCRYPT") = "1" Then
            ' A return of "1" is treated as failure, and the file is deleted so a failed
            ' encryption leaves no .ISH file at all.
            ToLog("Encryptie fout verlopen!")
            System.IO.File.Delete(lsMapToCopy & lsFileNoExt & ".ISH")
            Exit Sub
        End If

    End Sub

    Private Sub ctxMenuInspecteurs_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxMenuInspecteurs.Opening

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim oMailBericht As System.Net.Mail.MailMessage
        Dim lsFrom As String
        Dim oSMTP As System.Net.Mail.SmtpClient


    End Sub


End Class
