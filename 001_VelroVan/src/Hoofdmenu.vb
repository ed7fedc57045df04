' Declares the fields of the main menu form: menu items, several Windows Forms timers, tree views,
' list boxes, buttons and a tooltip, plus a few form-level state fields. Controls are declared
' WithEvents so that event handlers with Handles clauses can bind to them.
Imports System.Data.OleDb
Imports InspectorClassLibrary

Partial Public Class Hoofdmenu
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Container of the kind used to own non-visual components such as timers and tooltips; it
    ''' stays Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means reassigning any of these fields moves its Handles-bound event handlers to
    ''' the new object.
    ''' </summary>
    Friend WithEvents mnOpschonenHistorie As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' System.Windows.Forms.Timer raises Tick on the UI thread, so its handlers can touch controls
    ''' directly but block the form while they run.
    ''' </summary>
    Friend WithEvents tmrCheckVerwerkenLRSManager As System.Windows.Forms.Timer
    Friend WithEvents ctxTabblad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnTabbladInspecteursToonGegevens As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These three ListView-named fields are TreeView controls, so their entries are nodes, not
    ''' list items.
    ''' </summary>
    Friend WithEvents ListViewInspecteurs As System.Windows.Forms.TreeView
    Friend WithEvents ListViewBSTVeldwerkers As System.Windows.Forms.TreeView
    Friend WithEvents ListViewAsbestInspecteurs As System.Windows.Forms.TreeView
    Friend WithEvents tmrPlanningNORRATEC As System.Windows.Forms.Timer
    Friend WithEvents mnVerzendenStatus6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnVerzendenStatus7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrPlanningNORRATECControleerFlag As System.Windows.Forms.Timer
    Friend WithEvents mnObjectOverzichtVerversen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrVerversenObjectenOverzicht As System.Windows.Forms.Timer
    Friend WithEvents mnWijzigingOpmerkingbestanden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnVerzondenEmail As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The unqualified control types resolve through project-level imports, because neither Imports
    ''' line brings in System.Windows.Forms.
    ''' </summary>
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents chkAlleenDefinities As CheckBox
    Friend WithEvents OverzichtVersiesEnCommunicatieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tmrSendVoortgangToFile As Timer
    Friend WithEvents tmrCheckLogFileSize As Timer
    Friend WithEvents tmrSetCheckStillRunning As Timer
    Friend WithEvents tmrCheckStillRunning As Timer
    Friend WithEvents mnObjectCredoVoorbewerken As ToolStripMenuItem
    Friend WithEvents btnCredoVoorbewerken As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents InformatieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnCredoCREAanmaken As Button
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents mnConfigUpdates As ToolStripMenuItem
    Friend WithEvents ListBoxAsbextBestandenShadow As ListBox
    Friend WithEvents tmrVerwerkSyrilinAchtergebleven As Timer
    Friend WithEvents tmrSyrilinImportVerwerken As Timer
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents tmrInspecteurLijstMultiExtended As Timer
    Friend WithEvents tmrCheckAPEXMailToSentService As Timer
    Friend WithEvents mnInspRefresh As ToolStripMenuItem
#End Region

    ''' <summary>
    ''' It starts False and keeps its value for the life of the form instance.
    ''' </summary>
    Private IgnoreShutdownOnce As Boolean ' 03/03/2009: flag indien op "ja" geklikt werd bij waarschuwing "Applicatie is aan het sluiten".


    '01/02/2006 10:47 Toegevoegd
    Private fs As System.IO.FileStream
    '01/02/2006 10:47 Toegevoegd
    Public gbLoadDbItems As Boolean

 End Class
