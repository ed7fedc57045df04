' Runs the startup license check through a CryptoLicensingClass instance, turns its result string
' into messages, process exit or a license dialog, and then decodes gsCopyProtectionUser into the
' global module flags. The check must run before any of those flags are read, because the flags
' are only set after the licensing call returns. HideSplash is the shared way to close frmSplash
' before any message box. SetRestartToken signals a restart through a file in the semaphore
' folder, and the structures and enums hold records used elsewhere in the module.
Partial Module Algemeen
    'Public Declare Function SHGetFolderPath Lib "shell32.dll" Alias _
    '            "SHGetFolderPath" (ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, _
    '            ByVal hToken As IntPtr, ByVal dwFlags As Integer, ByVal pszPath As System.Text.StringBuilder) As Integer

    Public Sub BBICryptolicensing(ByVal lbShowMessage As Boolean, ByRef lbLicentieCheckOK As Boolean, ByVal lsGebruikKey As String)
        Dim leCryptoLicense As LogicNPLicensing.CryptoLicense
        If gbErrorLog = True Then ToLog("")
        If gbErrorLog = True Then ToLog("START BBICRYPTOLICENSING " & lsGebruikKey)

        ' Starts False so that every early exit, the error label and the End paths leave it False;
        ' it becomes True only after the flag decoding.
        lbLicentieCheckOK = False
        Dim leCryptolicensing As CryptoLicensingClass
        leCryptolicensing = New CryptoLicensingClass
        Dim lsOVSR As String
        Dim lsValidatieSleutelFloatingLicense As String
        Dim liLengte As Integer
        Dim lsSettingsFilePath As String
        Dim lsLicenseServiceQueryCode As String
        Dim leCryptolicensingFloat As CryptoLicensingClass

        lsOVSR = "LRSSERV"
        ' For "LRSSERV" this gives 7, which is passed along with the name so the license class
        ' gets both.
        liLengte = Len(lsOVSR)

        ' NEW VALIDATIESLEUTELS

        Dim lsValidatieSleutel As String
        lsValidatieSleutel = "YOUR_VALIDATION_KEY"

        ' The floating-license key is the same value as the normal validation key.
        lsValidatieSleutelFloatingLicense = lsValidatieSleutel

        leCryptolicensingFloat = New CryptoLicensingClass
        leCryptolicensingFloat.Activation = "YOUR_ACTIVATION_CODE"
        leCryptolicensingFloat.SoftwareNaam = gsSoftwareNaam
        leCryptolicensingFloat.ValidatieSleutel = lsValidatieSleutel
        leCryptolicensingFloat.LicentieNaam = lsOVSR
        leCryptolicensingFloat.LicentieNaamLengte = liLengte

        'Vista-safe waar de license XML file staat
        Dim mySYSPath As New System.Text.StringBuilder(300)
        ' The return code is not checked, so on failure the path is taken from whatever the buffer
        ' holds; ProperPath normalises it, and the result is also kept in a global.
        Dim SYSPath As Long = SHGetFolderPath(Nothing, 35, Nothing, 0, mySYSPath)
        gsVistaSafeLicensePath = ProperPath(mySYSPath.ToString)
        leCryptolicensingFloat.VistaSafeLicensePath = gsVistaSafeLicensePath

        'path met de license Xml file
        leCryptolicensingFloat.LicenceServiceURLPath = ProperPath(gsDirProgram)
        leCryptolicensingFloat.ValidatieSleutelFloatingLicense = lsValidatieSleutelFloatingLicense

        ' The %AppDomainAppPath% token is passed literally and is not expanded here.
        lsSettingsFilePath = "%AppDomainAppPath%App_Data\settings_LRSSERV.xml"
        leCryptolicensingFloat.LicenseServiceSettingsFilePath = lsSettingsFilePath

        lsLicenseServiceQueryCode = "LCLRSSERV"
        leCryptolicensingFloat.LicenseServiceQueryCode = lsLicenseServiceQueryCode

        ' Reset to "0" before each check; only the error label below sets it to "2".
        gsFlagLicentieAanpassen = "0"

        ToLog("START BBICRYPTOLICENSINGSub")
        Dim lsResult As String
        ' The returned string drives everything below: results starting with "OK" count as
        ' success, and pipe-separated fields carry extra detail that is read with Email.GetField.
        lsResult = leCryptolicensingFloat.BBICryptolicensingSub(gsSerialNumber, gsCopyProtectionUser, leCryptoLicense)
        ToLog("lsResult=" & lsResult)

        ' The machine code is taken from the license object only once, and only when it has
        ' produced a non-empty value.
        If gsCryptoLicenceMachinecode = "" Then
            If leCryptolicensingFloat.CryptoLicenceMachinecode <> "" Then gsCryptoLicenceMachinecode = leCryptolicensingFloat.CryptoLicenceMachinecode
        End If

        ' In silent mode only the "OK" prefix matters. With a key other than "2", a failure
        ' returns False to the caller. With key "2", the license is released and End stops the
        ' process at once.
        If lbShowMessage = False Then
            If Not lsResult.StartsWith("OK") Then
                If lsGebruikKey <> "2" Then ' NIET voor software activatie
                    lbLicentieCheckOK = False
                    Exit Sub
                Else
                    leCryptolicensing.ReleaseLicense() 'als gebruiker stopt met een floating licentie vrijgeven
                    End
                End If
            End If
        Else
            ' Each error branch closes the splash before showing its message and then takes one of
            ' two routes. GoTo opens the license dialog with the check left False. End releases
            ' the license and terminates the process. A result that matches no branch falls
            ' through to flag decoding and success.
            If lsResult.StartsWith("ERROR1|") Then
                HideSplash()
                ' For "ERROR1|x", GetField(lsResult, 2) gives x, which is shown inside the text
                ' before the closing parenthesis.
                MessageBox.Show(Algemeen.TEKST(3026) + Email.GetField(lsResult, 2) + "). " + Algemeen.TEKST(961) _
                + System.Environment.NewLine + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo LogicNPLicenceFouten
            ElseIf lsResult = "ERROR2" Then
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(962) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo LogicNPLicenceFouten
            ElseIf lsResult = "ERROR_LEP" Then ' niet meer gebruikt dankzij floating lincese
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(963) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo LogicNPLicenceFouten
            ElseIf lsResult = "ERROR_LDP_DATUMFOUT" Then ' niet meer gebruikt dankzij floating lincese
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(964) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                leCryptolicensing.ReleaseLicense() 'als gebruiker stopt met een floating licentie vrijgeven
                End
            ElseIf lsResult = "ERROR_LDP_GEBLOKKEERD" Then ' niet meer gebruikt dankzij floating lincese
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(963) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo LogicNPLicenceFouten
            ElseIf lsResult = "ERROR_EDP_DATUM" Then
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(964) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                leCryptolicensing.ReleaseLicense() 'als gebruiker stopt met een floating licentie vrijgeven
                End
            ElseIf lsResult = "ERROR_EDP_GEBLOKKEERD" Then
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(963) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo LogicNPLicenceFouten
            ElseIf lsResult.StartsWith("ERROR_NETLIMITFOUT|") Then ' niet meer gebruikt dankzij floating lincese
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(965) + " " & Email.GetField(lsResult, 2) + System.Environment.NewLine + Algemeen.TEKST(191) + " " + Algemeen.gsVersie, Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo LogicNPLicenceFouten
            ElseIf lsResult = "ERROR_MAXGEBRUIKERS" Then ' niet meer gebruikt dankzij floating lincese
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(966), Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                leCryptolicensing.ReleaseLicense() 'als gebruiker stopt met een floating licentie vrijgeven
                End
            ElseIf lsResult.StartsWith("OK|A") Then 'code in vensterpijn die nog niet van DB ingevuld is
                HideSplash()
                MessageBox.Show(Algemeen.TEKST(967), Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ElseIf lsResult.StartsWith("OK|B|") Then 'code in vensterpijn komt niet overeen met database
                HideSplash()
                ' Here the detail shown is the third field, so for "OK|B|c" the message includes
                ' c.
                MessageBox.Show(Algemeen.TEKST(968) + " " & Email.GetField(lsResult, 3) + " " + Algemeen.TEKST(969), Algemeen.gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If

        ' Hier wordt de header in een set flags opgedeeld


        If gsCopyProtectionUser <> "" Then
            If gsCopyProtectionUser.Length > 0 Then gsModusDatabase = gsCopyProtectionUser.Substring(0, 1)
            If gsModusDatabase = "0" Then
                gsModusDatabase = "0"
            Else
                gsModusDatabase = "1"
            End If

            If gsCopyProtectionUser.Length > 1 Then gsModusPOCKETLRS = gsCopyProtectionUser.Substring(1, 1)
            If gsModusPOCKETLRS <> "1" Then gsModusPOCKETLRS = "0"

            If gsCopyProtectionUser.Length > 2 Then gsModusBSTCEPLUS = gsCopyProtectionUser.Substring(2, 1)
            If gsModusBSTCEPLUS <> "1" Then gsModusBSTCEPLUS = "0"

            If gsCopyProtectionUser.Length > 3 Then gsModusASBEST = gsCopyProtectionUser.Substring(3, 1)
            If gsModusASBEST <> "1" Then gsModusASBEST = "0"

            If gsCopyProtectionUser.Length > 4 Then gsModusPlanningDef = gsCopyProtectionUser.Substring(4, 1)
            If gsModusPlanningDef <> "1" Then gsModusPlanningDef = "0"

            If gsCopyProtectionUser.Length > 5 Then gsModusCredo = gsCopyProtectionUser.Substring(5, 1)
            If gsModusCredo <> "1" Then gsModusCredo = "0"

            If gsCopyProtectionUser.Length > 6 Then gsModusUpdatesFieldSoftware = gsCopyProtectionUser.Substring(6, 1)
            If gsModusUpdatesFieldSoftware <> "1" Then gsModusUpdatesFieldSoftware = "0"

            If gsCopyProtectionUser.Length > 7 Then gsModusSyrilin = gsCopyProtectionUser.Substring(7, 1)
            If gsModusSyrilin <> "1" Then gsModusSyrilin = "0"

        End If

        ' Success is reached here whether or not gsCopyProtectionUser was empty; an empty string
        ' skips the flag decoding and leaves the globals untouched.
        lbLicentieCheckOK = True
        Exit Sub
' The failure route marks the license as needing adjustment with "2", closes the splash while
' ignoring errors, and shows the LicentieInfo dialog modally. The Sub then ends with
' lbLicentieCheckOK still False.
LogicNPLicenceFouten:
        gsFlagLicentieAanpassen = "2"
        'Splash verbergen
        On Error Resume Next
        frmSplash.Close()
        On Error GoTo 0
        Dim myLicentieInfo As New LicentieInfo
        myLicentieInfo.ShowDialog()
        ' The dialog is disposed explicitly because a form shown with ShowDialog is not disposed
        ' when it closes.
        myLicentieInfo.Dispose()
        myLicentieInfo = Nothing
    End Sub

    ''' <summary>
    ''' Any error raised by Close is suppressed, so callers can use this whenever the splash might
    ''' not be open.
    ''' </summary>
    Public Sub HideSplash()
        On Error Resume Next
        frmSplash.Close()
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' This does nothing unless the program was started from the service. Otherwise it creates an
    ''' empty RESTART file in the Semaphore folder under gsDirCommuncation.
    ''' </summary>
    Public Sub SetRestartToken()
        If Not gbStartFromService Then Exit Sub

        Try
            'Genereerd een RESTART token in de semaphore folder
            Dim lsPath As String = gsDirCommuncation + "\Semaphore\RESTART"
            ' File.Create overwrites an existing RESTART file, so placing the token twice is
            ' harmless. The stream is closed at once so that no handle stays open on the token.
            Dim fs As System.IO.FileStream = System.IO.File.Create(lsPath)
            fs.Close()
            ToLog("RESTART token geplaatst: " + gsDirCommuncation + "\Semaphore\RESTART")

            ' The database log entry is written only after the file was created, because a failure
            ' while creating it jumps to the Catch.
            LogToDBDirect("RALVORIA Server Service", "1", "1", "Restart Token Geplaatst door service zelf.", "", gsLogPermission)

        Catch ex As Exception
            ' A failure is only written to the log and is not passed to the caller.
            ToLog("FOUT bij plaatsen RESTART token: " + gsDirCommuncation + "\Semaphore\RESTART  -- " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each native function takes the same four string arguments and writes its result into the
    ''' StringBuilder supplied by the caller, which must be large enough; the Integer return value
    ''' is the native status.
    ''' </summary>
    Public Class PocketPCID
        Public Declare Function GetCPUSerial Lib "PPCID.dll" (ByVal strRegKey As String, ByVal strCom As String, ByVal strDev As String, ByVal strEma As String, ByVal a_strRetVal As System.Text.StringBuilder) As Integer
        Public Declare Function GetDeviceName Lib "PPCID.dll" (ByVal strRegKey As String, ByVal strCom As String, ByVal strDev As String, ByVal strEma As String, ByVal a_strRetVal As System.Text.StringBuilder) As Integer
        Public Declare Function GetOwnerName Lib "PPCID.dll" (ByVal strRegKey As String, ByVal strCom As String, ByVal strDev As String, ByVal strEma As String, ByVal a_strRetVal As System.Text.StringBuilder) As Integer
        Public Declare Function GetOwnerEmail Lib "PPCID.dll" (ByVal strRegKey As String, ByVal strCom As String, ByVal strDev As String, ByVal strEma As String, ByVal a_strRetVal As System.Text.StringBuilder) As Integer
        Public Declare Function GetMakeModel Lib "PPCID.dll" (ByVal strRegKey As String, ByVal strCom As String, ByVal strDev As String, ByVal strEma As String, ByVal a_strRetVal As System.Text.StringBuilder) As Integer
        Public Declare Function GetIPAddress Lib "PPCID.dll" (ByVal strRegKey As String, ByVal strCom As String, ByVal strDev As String, ByVal strEma As String, ByVal a_strRetVal As System.Text.StringBuilder) As Integer
    End Class


    Public Structure GroupDef 'Definitie van een inspectiegroep
        Public Name As String
        Public ID As String
    End Structure
    Public Structure History 'Logboek items
        Public Tekst As String
        Public Color As System.Drawing.Color
    End Structure
    Public Structure HistoryData
        Public Naam As String
        Public ID As String
    End Structure
    Public Structure InspectorInfo 'Info van een inspecteur
        Public Description As String
        Public Name As String
        Public Adress As String
        Public Zip As String
        Public Place As String
        Public Email As String
        Public Tel As String
        Public Fax As String
        Public Nickname As String
        Public Tab As Integer
        Public Group As String
        Public PocketLRS As String
        Public BST As String
        Public Asbest As String
        Public ID As String
        Public Password As String

    End Structure
    Public Structure KoppelLiftInsp 'Koppelen lijften aan inspecties
        Public Inspectie As String
        Public NrCodering As Integer
        Public Codering() As String
    End Structure
    Public Structure Poorten 'Gebruikte copoorten op de proopheide
        Public Number As Integer
        Public Used As String
        Public TimeUsed As Date
        Public IP As String
    End Structure
    ''' <summary>
    ''' The values are implicit and follow declaration order, from High = 0 to OneTest = 3, so
    ''' inserting a member changes all later values.
    ''' </summary>
    Public Enum Priority
        High            '0
        Low             '1
        NoTimeout       '2
        OneTest         '3
    End Enum
    ''' <summary>
    ''' Holds both a DateTime and a separate string form of the date, DatumSort, so rows can be
    ''' ordered by text.
    ''' </summary>
    Public Structure NORRATECPlanning
        Public Datum As DateTime
        Public DatumSort As String
        Public Inspecteur As String
        Public liftnummer As String
        Public SoortKeur As String
        Public liftIDAanvulling As String
        Public Norm As String
        Public ISP As String
        Public LiftID As Int64
        Public VastAdres As String
        Public VastPlaats As String
        Public Begintijd As String
        Public EindTijd As String
        Public Proeflast As String
        Public ProeflastTijd As String
        Public OrderID As String
    End Structure
    Public Structure VerzendenAfhandelen 'Verzendlog
        Public NickName As String
        Public Time As DateTime
        Public IP As String
        Public TekstTePlaatsen As String
    End Structure
    Public Enum StreamMode
        Read
        Write
        Append
    End Enum
End Module
''' <summary>
''' Declared outside the module, unlike the structures above.
''' </summary>
Public Structure LiftIDAanvulling 'Lift ID aanvulling uit T_lift_id_aanvulling
    Public ID As String
    Public Term As String
End Structure
Public Structure NormBasis 'Norm uit T_Normen
    Public ID As String
    Public Term As String
End Structure
