''' <summary>
''' InstallUtil only runs installer classes marked RunInstaller(True); without it the service is
''' never registered.
''' </summary>
<System.ComponentModel.RunInstaller(True)>
Public Class ServiceProjectInstaller
    Inherits System.Configuration.Install.Installer

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base installer is still disposed if disposing the component
            ' list throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Installer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Installer
    'It can be modified using the Installer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LRSServerServiceProcessInstaller = New System.ServiceProcess.ServiceProcessInstaller()
        Me.LRSServerInstaller = New System.ServiceProcess.ServiceInstaller()
        '
        'LRSServerServiceProcessInstaller
        '
        Me.LRSServerServiceProcessInstaller.Account = System.ServiceProcess.ServiceAccount.NetworkService
        Me.LRSServerServiceProcessInstaller.Password = Nothing
        Me.LRSServerServiceProcessInstaller.Username = Nothing
        '
        'LRSServerInstaller
        '
        Me.LRSServerInstaller.Description = "Service for RALVORIA Server by Fabrikam Ltd"
        Me.LRSServerInstaller.DisplayName = "VelroVanService"
        Me.LRSServerInstaller.ServiceName = "VelroVanService"
        '
        'ServiceProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.LRSServerServiceProcessInstaller, Me.LRSServerInstaller})

    End Sub

    Friend WithEvents LRSServerServiceProcessInstaller As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents LRSServerInstaller As System.ServiceProcess.ServiceInstaller

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add your initialization code after the InitializeComponent() call.

    End Sub

End Class
