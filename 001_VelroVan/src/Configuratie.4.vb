' Lists every address of the local host in the IP combo box, then shows the saved server IP from
' the ini file, with Algemeen.gsMyIp passed as the default.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Windows.Forms.ControlBindingsCollection
Imports System.IO.Ports.SerialPort
Imports System.Data.SqlClient
Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

#Region "COMBO BOX IP"

    Sub FillComboBoxIp()
        ' Clearing first stops repeated calls from adding the same addresses twice.
        ComboBoxIP.Items.Clear()

        'Haalt IP op van all NIC
        For Each ip As IPAddress In Dns.GetHostEntry(Dns.GetHostName()).AddressList
            ' IPv4 and IPv6 addresses alike are added as plain text.
            ComboBoxIP.Items.Add(ip.ToString())
        Next

        'Toont de geselecteerde ip
        ComboBoxIP.Text = Algemeen.IniFile1.GetString("TCP/IP", "PPC_Server_IP", Algemeen.gsMyIp)

    End Sub

#End Region

End Class
