' Keeps the program's shared state as public members of a module: folder paths, settings,
' counters, one database connection, worker objects, form instances, native library entry points
' and Windows shell constants. A module's members are shared, so any code in the project reads and
' writes the same copy with no qualifier. Members with New or an initializer are set up when the
' module is first used. The rest stay at their defaults or Nothing until other code assigns them.
' Many switches are "0"/"1" strings rather than Booleans, and several arrays have a separate count
' field beside them.
Imports InspectorClassLibrary
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data.OleDb
Imports InspectorWindowsControlLibrary
Imports VelroVan.Messages
Imports System.Text
Imports System.Net.Mail
Imports System.Threading

Partial Module Algemeen
    Public gbActiveNewClientTimerTemp As Boolean = False
    ''' <summary>
    ''' A VB array bound of 51 gives 52 slots, indices 0 through 51. glLastIPTime uses the same
    ''' bound, so an index selects the matching entry in both arrays.
    ''' </summary>
    Public gsLastIP(51) As String
    Public glLastIPTime(51) As Long
    Public gbDONotLogDirect As Boolean = False
    ''' <summary>
    ''' The non-generic Hashtable stores keys and values as Object, so readers must cast what they
    ''' get back.
    ''' </summary>
    Public PPCClients As New Hashtable
    ''' <summary>
    ''' Created with no connection string, so ConnectionString must be set before Open is called.
    ''' Every user of this module shares this one connection.
    ''' </summary>
    Public oConnection As New OleDbConnection
    ''' <summary>
    ''' Declare defaults to ANSI marshalling. Because the string is passed ByRef, the DLL's change
    ''' to it is copied back into the caller's variable.
    ''' </summary>
    Public Declare Sub VERPROT32CALL Lib "SCPW32.DLL" (ByRef lpString As String)
    Public Declare Sub VERNLW32CALL Lib "NLWDLL32.DLL" (ByRef lpString As String)
    Public gdateHeartbeat As Date
    Public gsPPCPort As Integer
    Public gsFTPPort As Integer
    Public gsMyIp As String
    Public gsDBSource As String
    Public gsDBSourceWerk As String
    Public gsSoftwareNaam As String
    Public gsVersie As String
    Public gbNietReageren As Boolean
    Public gsDirProgram As String
    Public gsDirConfig As String
    Public gsDirSendWerk As String
    Public gsDirDataReceived As String
    Public gsDirCommuncation As String
    Public gsDirLogFiles As String
    Public gsDumpfile As String
    Public gsDirConfigPocketLRS As String
    Public gsDirDataSend As String
    Public gsRetourInputBox As String
    Public gdDateStart As Date
    Public gsDbTabel As String
    Public gsDbOpmaak As String
    Public gsDbInfo As String
    ''' <summary>
    ''' Declared with no size, so it stays Nothing until it is assigned or ReDim'd; check for
    ''' Nothing before indexing.
    ''' </summary>
    Public gsOpmaakArray() As String
    Public gsBestandsnaamOpmaak As String
    Public Const WATCHDOGDELAY As Integer = 30000
    Public Const PPCTIMEOUT As Integer = 20
    Public Const SPLITSTRING As String = " "
    Public TEKSTEN() As String
    Public CHIDigit As String
    Public WrongDigit As String
    ''' <summary>
    ''' These processor objects are created once when the module is first used and are then shared
    ''' by every caller.
    ''' </summary>
    Public objPPC As New PPC
    Public objVoortgangVerwerken As New VerwerkVoortgang
    Public objOpdrachtbonnenVerwerken As New VerwerkOpdrachtbonnen
    Public objStatusVerwerken As New VerwerkStatus
    Public objWijzigingenVerwerken As New VerwerkWijzigingen
    Public objCREToegevoegd As New CREToegevoegd
    ''' <summary>
    ''' Declared without New, so it is Nothing until code assigns it.
    ''' </summary>
    Public objPPCClient As PPC_Client
    ''' <summary>
    ''' Each form is one shared instance. Showing a form again reuses this object instead of
    ''' building a new one.
    ''' </summary>
    Public frmSplash As New Splash
    Public frmHoofdmenu As New Hoofdmenu
    Public frmInputbox As New Inputb
    Public frmConfig As New Configuratie
    Public frmAbout As New About
    Public frmLicInfo As New LicentieInfo
    Public frmLogbestanden As New Logbestanden
    Public frmRedenStoppen As New RedenStoppen
    Public frmWijzigingBestanden As New WijzigingBestanden
    Public IniFile1 As iniFile
    Public IniFile2 As iniFile
    Public IniFileUpdField As iniFile
    Public CryptoLicensingControlForm As frmCryptoLicensingControlForm
    Public gbSiteDefUpdateDone As Boolean = True
    Public gsSiteDefEidList As String = ""
    Public gbShow As Boolean = False
    Public gbErrorLog As Boolean = False
    Public gbOpenLogFileMsg As Boolean = False
    Public gbBepaalDirectoriesMsg As Boolean = False
    Public gbConfigFromStart As Boolean = False
    Public gbFinishTimer As Boolean = False
    ''' <summary>
    ''' Mode settings like this one are strings, so they must be tested with string comparisons such
    ''' as = "1", not as Booleans.
    ''' </summary>
    Public gsModusDatabase As String = "0"
    Public gsOnthoudInspectienaam As String = ""
    Public gsColorNotValidInspector As System.Drawing.Color = System.Drawing.Color.Red
    Public gsSerialNumber As String = ""
    Public gsCopyProtectionUser As String = ""
    Public gbSplitFileActive As Boolean = False
    Public giSplitPauzeVoorSamenvoegen As Integer = 1000

    ''' <summary>
    ''' Starts as a single pipe character rather than an empty string, so code that searches or
    ''' appends to it starts from that character.
    ''' </summary>
    Public gsActiveIPs As String = "|"
    Public frmTcpVoortgang As New TcpVoortgang
    Public giOnthoudVerbindingsFout As Integer = 0
    Public gbVerbindingsfout As Boolean = False
    ''' <summary>
    ''' Stays Nothing until it is sized; liNrVerzendenAfhandelen holds the count of entries in use,
    ''' starting at zero.
    ''' </summary>
    Public gsVerzendenAfhandelen() As VerzendenAfhandelen
    Public liNrVerzendenAfhandelen As Integer = 0
    Public giNrInspectorInfo As Integer = 0
    ''' <summary>
    ''' A bound of 7 gives eight colours, indices 0 through 7.
    ''' </summary>
    Public gcKleurenHistory(7) As System.Drawing.Color
    Public gsMeldingInternetAfwezig As String = "-1"
    ''' <summary>
    ''' Kept as an Integer, while the startup switch below is a "0"/"1" string.
    ''' </summary>
    Public gdHistorieOpschonenVerzonden As Integer = 5
    Public gdHistorieOpschonenOntvangen As Integer = 5
    Public gdHistorieOpschonenStartup As String = "1"
    ''' <summary>
    ''' Set once from the system highlight colour when the module is first used.
    ''' </summary>
    Public DefBackColor As System.Drawing.Color = System.Drawing.SystemColors.Highlight
    Public gbFlagEindcontrole As Boolean = False
    Public gsOverruleModusDatabase As String = "0"
    Public gsNorratecPlanningTijd As String = "12:00"
    Public gsModusPlanningViaConfig As String = "0"
    Public gsModusPlanningDef As String = "0"
    Public gsNorratecPlanningDagenVooruit As String = "7"
    Public gsNorratecPlanningQuery As String = ""
    Public gsNorratecPlanningControleFlag As String = "10"
    Public gsNorratecPlanningEmailFouten As String
    Public gbVoerTmrPlanningUit As Boolean = False
    Public gsPlanningNorratecUit As String = "-1"
    Public gdPlanningNorratecUit As Date
    Public tmrVerversenObjectenOverzichtActiveStart As Date
    Public tmrVerversenObjectenOverzichtActive As Boolean = False
    Public gbAlgHistorieOpschonen As Boolean = False
    Public gsNORRATECPlanningShowInVoortgangToegewezen As String = "1"
    Public gsNORRATECPlanningShowInVoortgangVerwijder As String = "1"
    Public gsShowInVoortgangToegewezen As String = "0"
    Public gsShowInVoortgangVerwijderd As String = "0"
    Public gsVerversenObjectenOverzicht As String = "10"
    Public gbVerversenObjectenOverzicht As Boolean = False
    ''' <summary>
    ''' Nothing until code creates and starts the thread. Code that touches it must check for
    ''' Nothing first.
    ''' </summary>
    Public objVerwerkXMLSyrilin As Thread
    Public gsDirXMLSyrilinImport As String
    Public gsDirXMLSyrilinExport As String
    Public gsDirXMLSyrilinImportBackup As String
    Public gsXMLSyrilinEmailAan As String
    Public gsDirWijzigingen As String = ""
    Public gsDirExportDBLRSManager As String = ""
    Public gsExportDBLRSManagerType As String = "0"
    Public gsExportDBLRSManagerSQLServer As String = ""
    Public gsExportDBLRSManagerDatabase As String = ""
    Public gsExportDBLRSManagerSQLServerLoginType As String = ""
    Public gsExportDBLRSManagerSQLServerLogin As String = ""
    Public gsExportDBLRSManagerSQLServerPassword As String = ""
    ''' <summary>
    ''' A bound of 10 gives eleven message slots, indices 0 through 10.
    ''' </summary>
    Public gsMsgMapNietBeschikbaar(10) As String
    Public gsHistorischTechniek As String = ""
    Public gsDBAlternatiefVelroVanMDB As String = ""
    Public gsHistorischActieToevoegen As String = "0"
    Public gsHistorischOpmerkingToevoegen As String = "0"
    Public gsHistorischAfwOpnemen As String
    Public gsHistorischAfwOpm As String
    Public gsHistorischAfwActie As String
    Public gsHistorischAfwResultaten As String
    Public gsHistorischAfwMeesturen As String
    Public gsVraagOrdernummer As String = "0"
    ''' <summary>
    ''' Grows together with giNrInspectorInfo; the count, not the array length, gives how many
    ''' entries are valid.
    ''' </summary>
    Public gsInspectorInfo() As InspectorInfo
    Public giNrPoorten As Integer = 0
    ''' <summary>
    ''' Paired with giNrPoorten, following the same array-plus-count pattern as the inspector list.
    ''' </summary>
    Public gsPoorten() As Poorten
    Public gsDirResultsPocketLRS As String
    Public gsDirResultsBST As String
    Public gsDirResultsAsbest As String
    Public gsModusPOCKETLRS As String
    Public gsModusBSTCEPLUS As String
    Public gsModusASBEST As String
    Public gsDirDataAsbest As String
    Public gsDirDataBST As String
    Public gsDirDataPocketLRS As String
    Public gsTekstRetourGetName() As String
    Public SelectedNodePocketLRS As TreeNode
    Public SelectedNodeBST As TreeNode
    Public SelectedNodeAsbest As TreeNode
    Public gsNameBST As String
    Public gsNameLRS As String
    Public gsNameAsbest As String
    Public gsNameAsbestEindcontrole As String
    Public gsDateFormat As String
    ''' <summary>
    ''' Paired with liNrKoppelLiftInsp. That count has no initializer, so it starts at the Integer
    ''' default of zero.
    ''' </summary>
    Public lsKoppelLiftInsp() As KoppelLiftInsp
    Public liNrKoppelLiftInsp As Integer
    ''' <summary>
    ''' Each HistoryData array has its own count (giNrHistNietMeeBij, giNrHistDataNietVan), and the
    ''' two are kept apart.
    ''' </summary>
    Public gsHistNietMeeBij() As HistoryData
    Public giNrHistNietMeeBij As Integer
    Public gsHistDataNietVan() As HistoryData
    Public giNrHistDataNietVan As Integer
    Public gsEmailWijzigformModus As String
    Public gsEmailWijzigformDelete As String
    Public gsEmailWijzigformAdres As String
    Public gsEmailWijzigformAdresNaam As String
    Public gsEmailSMTP As String
    Public gsEmailSMTPPort As String
    Public gsEmailVan As String
    Public gsEmailVanNaam As String
    Public gsEmailVanAntwoordAdres As String
    Public gsEmailAlgActief As String
    Public gsDatabaseMachine As String
    Public gsTempBestand As String
    Public gsTempProject As String
    Public gbCommModus As Boolean = False
    Public gbPlanningModus As Boolean = False
    Public gbWriteConsole As Boolean = False
    Public gbWriteConsoleLog As Boolean = False
    Public giTelVoortgangTussenbestand As Integer = 0
    Public gsDirVoortgangTussenbestand As String = ""
    Public gsDirOpdrachtbonnenTussenbestand As String = ""
    Public giTelStatusTussenbestand As Integer = 0
    Public gsDirStatusTussenbestand As String = ""
    Public gbCheckLogFileSize As Boolean = False
    Public gsDirWijzigingenTussenbestand As String = ""
    Public gsCheckIsConnenctionAvailable As String = "1"
    Public gsCommModusCheckRunning As String = "0"
    Public gbStartFromService As Boolean = False
    Public gsProgramCommandLine As String = ""
    Public gsServiceModusActivePocketLRS As String = "0"
    Public gsServiceModusActiveBST As String = "0"
    Public gsServiceModusActiveAsbest As String = "0"
    Public gsServiceModusActiveSyrilin As String = "0"
    Public gsTmrCheckStillRunning As String = "0"
    Public gsOverwriteUTVFromField As String = "0"
    Public gsModusCredo As String = "0"
    Public gsDirCredoEquipmentData As String = ""
    Public gsCredoMakeISD As String = "0"
    Public gsCredoMakeISDNr As String = "1"
    Public gsCredoConvBackgroundMaxSize As String = "1000"
    Public gsDirHotspotEditor As String = ""
    Public gsDirHotspotEditorConfig As String = ""
    Public gsAccessConnection As String = "0"
    Public gsStartOnlyOnce As String = "0"
    Public gsDBCopy As String = "1"
    Public gsDirInspectorsINI As String = ""
    Public gsServiceName As String = ""
    ''' <summary>
    ''' Holds "." rather than an empty string, so the value is never blank before configuration
    ''' loads.
    ''' </summary>
    Public gsServiceMachine As String = "."
    Public gbServiceLogging As Boolean = False
    Public gsModusUpdatesFieldSoftware As String = "0"
    Public gsModusSyrilin As String = "0"
    Public gbTimerSyrilinBusy As Boolean = False
    Public giTimerSyrilinCount As Integer = 100
    Public gsInspecteursLijstMultiSelect As String = "0"
    ''' <summary>
    ''' -1 lies outside the valid index range of a list, so it marks that no inspector row is
    ''' selected yet.
    ''' </summary>
    Public giListViewInspecteursLastSelected As Integer = -1
    Public gsCheckMyIPResult As String = "0"
    Public gsCompany As String = "nb"
    Public gsCompanyRALVORIABedrijfID As String = ""
    Public gbAtStartUp As Boolean = False
    Public gsBewaarLogInfo As String = ""
    Public gsModusAPEX As String = "1"
    Public gbOntwikkelomgeving As Boolean = False
    Public gsLicentieType As String = ""
    Public gsCryptoLicenceMachinecode As String = ""
    Public gsVistaSafeLicensePath As String = ""
    Public gsFlagLicentieAanpassen As String = "0"
    Public gsDirAPEXDataReceived As String = ""
    Public gsServiceModusActiveAPEX As String = "0"
    Public gsDirResultsAsbestEindcontrole As String = ""
    Public gbLoadInspecteursDone As Boolean = False
    Public gsLogPermission As String = "OK"
    #Region "DECLARES"
    ''' <summary>
    ''' Declared without As, these constants take their type from the literal value. Shell functions
    ''' return these HRESULT codes, and callers compare the result against them.
    ''' </summary>
    Public Const S_OK = 0
    Public Const S_FALSE = 1
    ''' <summary>
    ''' VB reads an unsuffixed hex literal with the top bit set as a negative Integer, so this
    ''' equals -2147024809. That matches an Integer HRESULT returned by an API call.
    ''' </summary>
    Public Const E_INVALIDARG = &H80070057
    ''' <summary>
    ''' A CSIDL folder id is combined with CSIDL_FLAG_CREATE using Or, so the shell creates the
    ''' folder if it is missing; &amp;H1C Or 32768 gives &amp;H801C, which is 32796.
    ''' </summary>
    Public Const CSIDL_LOCAL_APPDATA As Long = &H1C
    ''' <summary>
    ''' 32768 is &amp;H8000, a single high bit that sits above every CSIDL folder id, so Or-ing it
    ''' in leaves the folder id unchanged.
    ''' </summary>
    Public Const CSIDL_FLAG_CREATE As Long = 32768
    Public Const CSIDL_COMMON_APPDATA As Long = &H23 'All Users\Application Data
    ''' <summary>
    ''' Chooses whether the shell reports the folder's current path (0) or its default path (1).
    ''' </summary>
    Public Const SHGFP_TYPE_CURRENT = 0
    Public Const SHGFP_TYPE_DEFAULT = 1
    ''' <summary>
    ''' The Windows path length limit, used as the capacity of a buffer that receives a path from a
    ''' shell call.
    ''' </summary>
    Public Const MAX_PATH As Long = 260
    ''' <summary>
    ''' DllImport defaults to ANSI here, so the runtime binds SHGetFolderPathA and marshals pszPath
    ''' as ANSI. It returns S_OK on success, S_FALSE when the folder does not exist and was not
    ''' asked to be created, and E_INVALIDARG for an unknown CSIDL.
    ''' </summary>
    '<System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="SHGetFolderPath")>
    'Public Function SHGetFolderPath(ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByVal hToken As IntPtr, ByVal dwFlags As Integer, ByVal pszPath As System.Text.StringBuilder) As Integer
    'End Function
#End Region
End Module
