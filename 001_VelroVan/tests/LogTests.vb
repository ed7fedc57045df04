''' <summary>The central log: the MariaDB that .ci/run and setup.sh prepare, under the code's server name.</summary>
Public Class LogTests
    Private ReadOnly msTekst As String = "Test " & Guid.NewGuid.ToString("N")

    Public Sub New()
        Omgeving.Start()
        gbDONotLogDirect = False
    End Sub

    <Fact>
    Public Sub AStartWritesItsRowUnlessPermissionIsNotOk()
        ' As Main2 logs the desktop start.
        LogToDBdirect("RALVORIA Server", "80", "90", "RALVORIA Server Form applicatie opgestart", msTekst, gsLogPermission)
        Assert.Equal("RALVORIA Server" & vbTab & "1.0.0" & vbTab & "Voorbeeld" & vbTab & "80", Rij())

        LogToDBdirect("RALVORIA Server", "80", "90", "Tweede", msTekst & "-2", "NOTOK")
        Assert.Equal("", Rij("-2"))

        ' Each write gives its connection back, so the server holds at most the one pooled more.
        Dim Verbindingen = Function() CInt(MysqlUitkomst("SELECT COUNT(*) FROM information_schema.PROCESSLIST WHERE USER='<db-user>'"))
        Dim liVoor As Integer = Verbindingen()
        For liX As Integer = 1 To 3
            LogToDBdirect("RALVORIA Server", "80", "90", "Titel", msTekst & "-" & liX, gsLogPermission)
        Next
        Assert.InRange(Verbindingen() - liVoor, 0, 1)
    End Sub

    <Fact>
    Public Sub AnUnreachableServerTurnsLoggingOffForTheRun()
        Dim lsHosts As String = File.ReadAllText("/etc/hosts")
        Try
            ' Nothing listens for the log server on this loopback address, and no connection that an
            ' earlier write gave back to the pool still reaches the server.
            MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
            File.WriteAllText("/etc/hosts", lsHosts.Replace("127.0.0.1 logserver.example", "127.0.0.9 logserver.example"))
            LogToDBdirect("RALVORIA Server", "80", "90", "Titel", msTekst, "OK")
        Finally
            File.WriteAllText("/etc/hosts", lsHosts)
        End Try
        Assert.True(gbDONotLogDirect)
        LogToDBdirect("RALVORIA Server", "80", "90", "Titel", msTekst, "OK")
        Assert.Equal("", Rij())
    End Sub

    ''' <summary>Product, version, company and type of the row with this test's text.</summary>
    Private Function Rij(Optional ByVal lsExtra As String = "") As String
        Return MysqlUitkomst("SELECT LOG_Product, LOG_Version, LOG_Company, LOG_Type FROM log_db.Log WHERE LOG_Remarks='" & msTekst & lsExtra & "'")
    End Function

    Private Function MysqlUitkomst(ByVal lsSql As String) As String
        Dim loMysql As Process = Process.Start(New ProcessStartInfo("mysql", "-N -e """ & lsSql & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        MysqlUitkomst = loMysql.StandardOutput.ReadToEnd().Trim
        loMysql.WaitForExit()
    End Function
End Class
