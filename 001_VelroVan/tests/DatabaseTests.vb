''' <summary>
''' Database mode, behind the licence check: the mode flags as a licensed start sets them, the
''' databases made from the shipped schemas, then the program's own code.
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh work database built from database.sql. It holds two objects, one
    ''' inspector, one inspection kind and one order, linked to object 1, plus one encrypted round
    ''' in the Pocket LRS folder.
    ''' </summary>
    Public Sub New()
        Omgeving.Start()
        Venster()
        ' Both flags are global, so Dispose resets them to "0" after every test.
        gsModusDatabase = "1" : gsModusPlanningDef = "1"
        MaakDatabase(gsDBSourceWerk, "database.sql")
        Vraag(gsDBSourceWerk, "INSERT INTO T_liften (lift_id, type, liftnummer, vast_adres, vast_plaats) VALUES (1, 'LT', 'L-100', 'Kerkstraat 1', 'Delft'), (2, 'LH', 'L-200', 'Markt 2', 'Gouda');" &
              "INSERT INTO T_Inspecteur VALUES (1, 'Jan Jansen'); INSERT INTO T_Soort_keuring VALUES (1, 'vervolgkeuring');" &
              "INSERT INTO T_orders (order_id, aanvang_datum, aanvang_tijd) VALUES (5001, date('now', 'localtime', '+1 day'), '08:00');" &
              "INSERT INTO T_lift_per_order (lift, ""order"", insp, soort_keuring) VALUES (1, 5001, 1, 1);")
        File.WriteAllText(Path.Combine(gsDirDataPocketLRS, "RONDE17.ISP"), "1|R-17|Ronde zeventien|" & vbCrLf)
        ' ENCRYPT rewrites RONDE17.ISP in place, so LoadInspecties sees an encrypted round.
        DeEncryptFile(Path.Combine(gsDirDataPocketLRS, "RONDE17.ISP"), "ENCRYPT")
        frmHoofdmenu.LoadInspecties()
        ' As Main2 does for a licensed start with a database.
        dbSetConnection(gsDBSourceWerk)
        ' The refresh reads the objects from the connection just set.
        frmHoofdmenu.mnObjectOverzichtVerversen.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        gsModusDatabase = "0" : gsModusPlanningDef = "0"
    End Sub

    ''' <summary>Answers the program's input box with each answer in turn.</summary>
    Private Function Antwoorden(ParamArray lsAntwoorden() As String) As Func(Of Form, Boolean)
        ' Answers are dequeued one per input box. The handler reports True only once the queue is
        ' empty, so it keeps answering until the last answer is used. A further input box would
        ' make Dequeue throw.
        Dim loRest As New Queue(Of String)(lsAntwoorden)
        Return Function(f)
                   If Not TypeOf f Is Inputb Then Return False
                   DirectCast(f, Inputb).txtAnswer.Text = loRest.Dequeue()
                   f.Close()
                   Return loRest.Count = 0
               End Function
    End Function

    <Fact>
    Public Sub TheObjectOverviewListsTheDatabaseAndShowsOneObject()
        ' Each object shows as liftnummer, address, a comma, then the place.
        Assert.Equal({"L-100 Kerkstraat 1, Delft", "L-200 Markt 2, Gouda"}, frmHoofdmenu.ListBoxLiften.Items.Cast(Of Object).Select(Function(o) o.ToString))
        frmHoofdmenu.ListBoxLiften.SelectedIndex = 1
        ' The data message lists each column as "column: value", which Melding captures.
        BijDialogen(Sub() frmHoofdmenu.mnObjectToonGegevens.PerformClick(), Function(f) Beantwoord(f, DialogResult.OK))
        Assert.Contains("liftnummer: L-200", Melding)
        Assert.Contains("vast_plaats: Gouda", Melding)
    End Sub

    <Fact>
    Public Sub AnOrderNumberIsCheckedAgainstTheOrderTable()
        Dim lsOrder As String = ""
        Melding = ""
        ' 5001 is in T_orders, so no question appears and Melding stays "". The Yes answer goes
        ' unused.
        BijDialogen(Sub() lsOrder = frmHoofdmenu.VraagOrdernummer("L-100 Delft", "1"), Antwoorden("5001"), Function(f) Beantwoord(f, DialogResult.Yes))
        Assert.Equal("5001", lsOrder)
        Assert.Equal("", Melding)

        ' An unknown number is questioned; No asks again, and no answer gives none.
        BijDialogen(Sub() lsOrder = frmHoofdmenu.VraagOrdernummer("L-100 Delft", "1"), Antwoorden("9999", ""), Function(f) Beantwoord(f, DialogResult.No))
        Assert.Equal("", lsOrder)
        Assert.StartsWith(TEKST(1840) & " '1' " & TEKST(1841) & " '9999'", Melding)

        ' An order table that can't be read lets the number through and leaves the database usable.
        IniFile1.WriteString("Order", "Table", "T_Geen")
        BijDialogen(Sub() lsOrder = frmHoofdmenu.VraagOrdernummer("L-100 Delft", "1"), Antwoorden("7"))
        Assert.Equal("7", lsOrder)
        ' The failed lookup leaves oConnection.Sqlite at Nothing.
        Assert.Null(oConnection.Sqlite)
    End Sub

    <Fact>
    Public Sub AnAssignedObjectGetsItsRoundWithHistoricValues()
        ' The export database gets three measurements of point M1: two for object 1, dated a year
        ' apart, and one for object 2 with value 99.
        MaakDatabase(gsDirExportDBLRSManager, "lrsexport.sql")
        Vraag(gsDirExportDBLRSManager, "INSERT INTO Resultaten (ID, IDObject, IDInspec, DatumOpname, Code, Waarde1, Resultaat) VALUES " &
              "('M1', 1, 'JAN', '2026-11-01', 'C1', '12.5', 'OK'), ('M1', 1, 'JAN', '2025-11-01', 'C1', '11.0', 'OK'), ('M1', 2, 'JAN', '2026-11-01', 'C1', '99', 'OK')")
        frmHoofdmenu.ListBoxInspectieronden.SelectedIndex = 0
        frmHoofdmenu.ListBoxLiften.SelectedIndex = 0
        frmHoofdmenu.ListViewInspecteurs.SelectedNode = frmHoofdmenu.ListViewInspecteurs.Nodes(0)
        ' Sending the selected round for object 1 asks for an order number, answered with 5001.
        BijDialogen(Sub() Klik(frmHoofdmenu.btnSend), Antwoorden("5001"))

        Dim lsMap As String = Path.Combine(Root, "Versturen", "JAN", "POCKETLRS")
        Assert.True(File.Exists(Path.Combine(lsMap, "L-100 Delft.ISP")))
        ' ChrW(&HFEFF) is the byte order mark, trimmed because the .ISD may begin with one. Fields
        ' come as code, value, then "#####".
        Assert.Equal({"A01", "L-100", "#####", "A02", "Kerkstraat 1", "#####", "A03", "Delft", "#####"}, File.ReadAllLines(Path.Combine(lsMap, "L-100 Delft.ISD")).Select(Function(r) r.Trim(ChrW(&HFEFF))))
        ' The historic values: the newest measurement of each of the object's points.
        Assert.Equal("0", DeEncryptFile(Path.Combine(lsMap, "L-100 Delft.ISH"), "DECRYPT"))
        Dim lsRegels() As String = File.ReadAllLines(Path.Combine(lsMap, "L-100 Delft.TMP"))
        ' Only the newer 2026 row for M1 is kept.
        Assert.Equal("M1|", lsRegels.Single(Function(r) r.StartsWith("M1|2026-11-01")).Substring(0, 3))
        Assert.DoesNotContain(lsRegels, Function(r) r.Contains("2025-11-01") Or r.Contains("|99|"))

        ' An SQL Server export database that can't be reached is given up on, without historic values.
        gsExportDBLRSManagerType = "1" : gsExportDBLRSManagerSQLServer = "127.0.0.1,1"
        Try
            ' MaakHistorischeWaarden still returns True when the database cannot be reached.
            Assert.True(frmHoofdmenu.MaakHistorischeWaarden("1", "L-100 Delft", ProperPath(lsMap), "L-100 Delft", "R-17"))
        Finally
            gsExportDBLRSManagerType = "0"
        End Try
        ' No .ISH file remains in the send folder after that run.
        Assert.False(File.Exists(Path.Combine(lsMap, "L-100 Delft.ISH")))
    End Sub

    <Fact>
    Public Sub AWorkOrderBecomesItsOpdAndIsdWithTheMachineData()
        ' Machines.mdb holds machine 7 with barcode BC-7. BC-8 is not in it.
        MaakDatabase(Path.Combine(Root, "db", "Machines.mdb"), "machine.sql")
        Vraag(Path.Combine(Root, "db", "Machines.mdb"), "INSERT INTO T_Machines VALUES (7, 'Kone', 'MonoSpace', 'S-1', 'B-1', '2001', '100', 'VvE Markt', 'Markt 2', 'Gouda', '0182', 'vve@example.nl');" &
              "INSERT INTO T_Machine_Barcode VALUES ('BC-7', 7)")
        ' The work-order watcher must be running before the .OPD file is dropped.
        objOpdrachtbonnenVerwerken.StartVerwerkenOpdrachtbonnen()
        ' As the service hands a handheld's work order on: nick and type added to each line.
        File.WriteAllText(Path.Combine(gsDirOpdrachtbonnenTussenbestand, "20261215120000_Opdrachtbon.OPD"),
                          "W1|A|2|RONDE17||BC-7|1|JAN|POCKETLRS|" & vbCrLf & "W2|B|2|RONDE17||BC-8|1|JAN|POCKETLRS|" & vbCrLf)
        Dim lsMap As String = Path.Combine(Root, "Versturen", "JAN", "POCKETLRS")
        ' Output files are named from the first three fields joined by #, so W2#B#2.OPD comes from
        ' the second line.
        WachtTot(Function() File.Exists(Path.Combine(lsMap, "W2#B#2.OPD")), 20)
        Dim Regels = Function(lsFile As String) File.ReadAllLines(Path.Combine(lsMap, lsFile)).Select(Function(r) r.Trim(ChrW(&HFEFF))).ToArray
        ' A known barcode's .OPD names the object file, L-200 Gouda BC-7, after which its .ISD
        ' follows.
        Assert.Equal({"L-200 Gouda BC-7", "2", "RONDE17", "BC-7"}, Regels("W1#A#2.OPD"))
        ' Machine data goes into the .ISD as CODE= lines after the type, number, address and
        ' place.
        Assert.Equal({"TYPE 2", "L-200", "Markt 2", "Gouda", "CODE=BARCODE BC-7", "CODE=FABRIKAAT Kone", "CODE=MODEL MonoSpace"}, Regels("L-200 Gouda BC-7.ISD").Take(7))
        Assert.Equal("CODE=EIG_Email vve@example.nl", Regels("L-200 Gouda BC-7.ISD").Last)
        ' An unknown barcode is answered as such.
        Assert.Equal({"BARCODEMACHINENIETBEKEND", "2", "RONDE17", "BC-8"}, Regels("W2#B#2.OPD"))
    End Sub

    <Fact>
    Public Sub TheFlagStartsThePlanningWhichAssignsThePlannedRounds()
        ' Setting the flag to '1' asks for a planning run.
        Vraag(gsDBSourceWerk, "UPDATE T_VelroVan_Flag SET VelroVan_Flag = '1'")
        dbSetConnection(gsDBSourceWerk)
        Klik_Timer(frmHoofdmenu.tmrPlanningNORRATECControleerFlag)
        Assert.True(gbVoerTmrPlanningUit)
        ' The check tick clears the flag back to "0" in the database.
        Assert.Equal("0", Vraag(gsDBSource, "SELECT VelroVan_Flag FROM T_VelroVan_Flag").Rows(0)(0))

        ' SmtpOntvanger receives mail on its Poort, and gsEmailSMTPPort sends the program's mail
        ' there.
        Using loSmtp As New SmtpOntvanger
            gsEmailSMTPPort = loSmtp.Poort.ToString
            ' Inspector 9 is not in T_Inspecteur, so this row cannot be assigned.
            Vraag(gsDBSource, "INSERT INTO T_lift_per_order (lift, ""order"", insp, soort_keuring) VALUES (2, 5001, 9, 1)")
            Klik_Timer(frmHoofdmenu.tmrPlanningNORRATEC)
            ' After the planning tick, gbVoerTmrPlanningUit is False again.
            Assert.False(gbVoerTmrPlanningUit)
            Assert.True(File.Exists(Path.Combine(Root, "Versturen", "JAN", "POCKETLRS", "L-100 Delft.ISP")))
            Assert.EndsWith("(Pocket LRS): L-100 Delft (L-100 Delft.isp)", Geschiedenis(1, 0).Items(0).Text)
            ' The row without a known inspector is mailed about.
            Assert.Contains(TEKST(1767) & " 5001, L-200, vervolgkeuring,", loSmtp.Berichten.Single())
        End Using
    End Sub
End Class
