Imports System.Security.Cryptography.X509Certificates, System.Security.Cryptography, System.Text
Imports System.Net.Mail
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports System.ComponentModel, System.Configuration.Install
Imports VelroVan.Basisbestand
Imports ICSharpCode.SharpZipLib.Zip
Imports System.ServiceProcess

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' In VB, field initializers run right after MyBase.New() and before InitializeComponent, so
    ''' this object already exists when the designer code runs.
    ''' </summary>
    Private m_Inspector As New InspectorClassLibrary.Inspectors
    Dim lsRemember As String = ""
    Dim lsInspectierondeGeenronde As String = ""

End Class
