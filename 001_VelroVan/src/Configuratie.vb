' Partial Windows Forms form class that declares event-bound controls, a folder browser dialog and
' three per-instance Boolean flags; its constructor builds the controls and its disposal defers
' entirely to the base form.
Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to the
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents txtUpdatesLocaleBron As TextBox
    Friend WithEvents lblUpdatesLocaleBron As Label
    Friend WithEvents lblUpdatesHead As Label
    Friend WithEvents Label110 As Label
    Friend WithEvents cmdUpdatesLocaleBron As Button
    Friend WithEvents optUpdateGeenControleService As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents ToolTip3 As ToolTip
    Friend WithEvents ToolTipDataUitwisseling As ToolTip
    Friend WithEvents tabXMLSyrilin As TabPage
    Friend WithEvents txtXMLSyrilinExport As TextBox
    Friend WithEvents lblXMLSyrilinExport As Label
    Friend WithEvents btnBrowseXMLSyrilinExport As Button
    Friend WithEvents txtXMLSyrilinImport As TextBox
    Friend WithEvents lblXMLSyrilinImport As Label
    Friend WithEvents lblXMLSyrilin As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents btnBrowseXMLSyrilinImport As Button
    Friend WithEvents txtXMLSyrilinImportBackup As TextBox
    Friend WithEvents lblXMLSyrilinImportBackup As Label
    Friend WithEvents btnBrowseXMLSyrilinImportBackup As Button
    Friend WithEvents lblXMLSyrilin2 As Label
    Friend WithEvents Label113 As Label
    Friend WithEvents txtXMLSyrilinEmailVerzendenAan As TextBox
    Friend WithEvents lblXMLSyrilinVerzendenAan As Label
    Friend WithEvents Label100 As Label
    Friend WithEvents optSelectieInspecteursMulti As RadioButton
    Friend WithEvents optSelectieInspecteursSingle As RadioButton
    Friend WithEvents txtResultsAPEXExports As TextBox
    Friend WithEvents lblApexResults As Label
    Friend WithEvents btnResultsAPEXExports As Button
    Friend WithEvents txtResultsAsbestEindcontrole As TextBox
    Friend WithEvents lblResultsAsbestEindcontrole As Label
    Friend WithEvents btnResultsAsbestEindcontrole As Button
    ''' <summary>
    ''' Field initializers run after the base constructor but before the constructor body, so each
    ''' new form starts with these flags False.
    ''' </summary>
    Dim fileOpened As Boolean = False
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Dim lbInspecChange As Boolean = False
    Dim lbInspecNicknameChange As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first, because until it does every WithEvents field still holds
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Forwarding the disposing flag lets the base form release its child controls and handle.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

End Class
