Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib.Checksum
Imports ICSharpCode.SharpZipLib.Zip

Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Configuration.Install
Imports System.ServiceProcess
Imports System.IO
Imports System.Text
Imports System
Imports System.ComponentModel
''' <summary>
''' Runs a licence check through the CryptoLicensing component hosted on a hidden form. The caller
''' sets the properties first, then calls BBICryptolicensingSub. That method fills a 784-character
''' byte buffer through VERPROT32CALL_Cryptolicensing and a 128-character buffer through
''' VERNLW32CALL_Cryptolicensing, and turns the bytes written back into "OK" or an error code
''' string. Buffer positions are 1-based Mid positions, and each position holds one character used
''' as a small number.
''' </summary>
Public Class CryptoLicensingClass
    ''' <summary>
    ''' Set only by the Activation setter. While it is False, both helper subs return before writing
    ''' anything to their buffer. Byte 2 then stays Chr(0) and byte 3 stays Chr(0), so
    ''' BBICryptolicensingSub ends with "ERROR2".
    ''' </summary>
    Dim lbToegangAkkoord As Boolean = False
    Dim lsSoftwarenaam As String = ""
    ''' <summary>
    ''' Receives the final 784-character licence buffer, and gsBarray the 128-character network
    ''' buffer. Both are assigned only on the path that returns "OK", so after any error they keep
    ''' the values from an earlier successful call, or Nothing.
    ''' </summary>
    Public gsAArray As String
    Public gsBarray As String

    Dim lsValidationKey As String
    Dim lsValidationKeyFloatingLicense As String
    Dim lsLicenseName As String
    Dim liLicenseNameLength As Integer
    Dim lsVistaSafeLicensePath As String
    Dim lsDirLicenseServiceURL As String
    Dim lsLicenseServiceSettingsFilePath As String
    Dim lsQueryCode As String

    ''' <summary>
    ''' Filled lazily on the first VERPROT32CALL_Cryptolicensing call, before the activation check,
    ''' so it is set even when activation is refused. It is empty until that call.
    ''' </summary>
    Dim lsCryptoLicenceMachinecode As String = ""

    WriteOnly Property Activation() As String
        Set(ByVal Value As String)
            ' Only this exact text enables the checks. Any other value, including a later
            ' assignment, turns them off again.
            If Value = "YOUR_ACTIVATION_CODE" Then
                lbToegangAkkoord = True
            Else
                lbToegangAkkoord = False
            End If
        End Set
    End Property
    WriteOnly Property SoftwareNaam() As String
        Set(ByVal Value As String)
            lsSoftwarenaam = Value
        End Set
    End Property
    WriteOnly Property ValidatieSleutel() As String
        Set(ByVal Value As String)
            lsValidationKey = Value
        End Set
    End Property
    WriteOnly Property ValidatieSleutelFloatingLicense() As String
        Set(ByVal Value As String)
            lsValidationKeyFloatingLicense = Value
        End Set
    End Property
    WriteOnly Property LicentieNaam() As String
        Set(ByVal Value As String)
            lsLicenseName = Value
        End Set
    End Property
    ''' <summary>
    ''' Controls how many characters of the name are written at position 19. A length shorter than
    ''' LicentieNaam cuts the name and drops the Chr(0) terminator. VERPROT32CALL_Cryptolicensing
    ''' reads back at most 9 characters from position 19 in either case.
    ''' </summary>
    WriteOnly Property LicentieNaamLengte() As Integer
        Set(ByVal Value As Integer)
            liLicenseNameLength = Value
        End Set
    End Property
    ''' <summary>
    ''' Used as the starting folder for the licence search. If it holds a Chr(0), it is cut at that
    ''' character.
    ''' </summary>
    WriteOnly Property VistaSafeLicensePath() As String
        Set(ByVal Value As String)
            lsVistaSafeLicensePath = Value
        End Set
    End Property
    ''' <summary>
    ''' Joined directly with "LicenseServiceUrl.ini" with no separator added, so it must end in a
    ''' path separator to name a file inside a folder.
    ''' </summary>
    WriteOnly Property LicenceServiceURLPath() As String
        Set(ByVal Value As String)
            lsDirLicenseServiceURL = Value
        End Set
    End Property
    WriteOnly Property LicenseServiceSettingsFilePath() As String
        Set(ByVal Value As String)
            lsLicenseServiceSettingsFilePath = Value
        End Set
    End Property
    ''' <summary>
    ''' Sent to QueryWebService when the licence code comes from a licence server.
    ''' </summary>
    WriteOnly Property LicenseServiceQueryCode() As String
        Set(ByVal Value As String)
            lsQueryCode = Value
        End Set
    End Property

    ReadOnly Property CryptoLicenceMachinecode() As String
        Get
            Return lsCryptoLicenceMachinecode
        End Get
    End Property

    ''' <summary>
    ''' Returns "OK" or an error code, and sets the serial number and user field through its ByRef
    ''' arguments. It creates the hidden host form, probes the licence, then validates the serial,
    ''' execution count, usage-day and expiry limits and the floating-licence count in that order.
    ''' The first failing test returns at once.
    ''' </summary>
    Function BBICryptolicensingSub(ByRef lsSerienumLicentie As String, ByRef lsCopyProtectionUser As String, lsAppLicense As LogicNPLicensing.CryptoLicense) As String

        Dim lsInputAarray As String = Nothing
        Dim liErrorTest As Integer
        Dim loc0 As String = Nothing

        ToLog("BBICryptolicensingSub START B")

        ' The helper subs and ReleaseLicense all reach the component through this form, so it must
        ' exist before either helper runs. A new, invisible form is created on every call.
        CryptoLicensingControlForm = New frmCryptoLicensingControlForm
        With CryptoLicensingControlForm
            .Visible = False
            .ShowInTaskbar = False
        End With

        Dim gev As Double
        Dim gev2 As Double
        Dim gev7 As Double
        Dim gev11 As Double
        Dim Licentie_gegevens_array As String
        Dim CurrentDir As String
        Dim liLDPStatus As Integer
        Dim liEDPStatus As Integer
        ' Save current directory.
        CurrentDir = CurDir()
        ' The current directory is saved because the search changes drive and folder. It is
        ' restored on every exit from the loop and again before "OK".
        If gbErrorLog Then ToLog("CURDIRNOW=" & CurrentDir)
        ' Check computer's drives for the license file.
        For BBIDRV As Integer = -1 To (-1)
            ' With these bounds the loop makes exactly one pass, with BBIDRV = -1.
            If gbErrorLog Then ToLog("BBIDRV=" & BBIDRV)
            Dim gs1 As String
            Dim lpaarde As Integer
            liErrorTest = 0

            If BBIDRV = -1 Then

                Dim li As Long
                Dim buf As New System.Text.StringBuilder(300)
                ' A return of 0 from SHGetFolderPath is treated as success. Then loc0 is the
                ' configured VistaSafeLicensePath, cut at its first Chr(0). Any other result
                ' leaves loc0 empty.
                li = SHGetFolderPath(Nothing, CSIDL_COMMON_APPDATA, Nothing, 0, buf)
                loc0 = lsVistaSafeLicensePath.ToString

                If li = 0 Then
                    ' InStr returns 0 when there is no Chr(0), which makes the test -1 >= 0 fail
                    ' and keeps the whole string.
                    If InStr(1, loc0, vbNullChar) - 1 >= 0 Then
                        loc0 = Left(loc0, InStr(1, loc0, vbNullChar) - 1)
                    End If
                Else
                    loc0 = ""
                End If


                ' Fix the string.
                loc0 = ProperPath(loc0)
                ' A CLLicense subfolder is preferred when it contains the named .cry file.
                If System.IO.File.Exists(ProperPath(loc0) & "CLLicense\" & lsLicenseName & ".cry") Then loc0 = loc0 & "CLLicense"


                ' If ChDrive or ChDir raise an error, ErrTrap sets liErrorTest to 1 and resumes at
                ' the following statement. The buffer probe is then skipped and only the directory
                ' is restored.
                On Error GoTo ErrTrap
                ChDrive(Left(loc0, 2))
                ChDir(loc0)
                On Error GoTo 0
            ElseIf BBIDRV = 0 Then
                loc0 = ""
            End If

            If liErrorTest = 0 Then

                ' Request and response buffer shared with VERPROT32CALL_Cryptolicensing. The bytes
                ' set here are the request. The helper writes back byte 2 (status), 3 (serial
                ' present), 7 (execution limit active), 35–37 (executions), 38 and 40 (expiry),
                ' 43–46 (expiry date), 49–58 and 65 onward (serial), 103–104, 107 and 108 (usage
                ' days), and 145–160 (user data).
                lsInputAarray = New String(Chr(0), 784)
                Mid(lsInputAarray, 1, 1) = Chr(1) ' Licentie_bestaat
                Mid(lsInputAarray, 8, 1) = Chr(0) ' Activatie niet toestaan
                If BBIDRV = 1 Then
                    Mid(lsInputAarray, 17, 1) = Chr(BBIDRV) 'Harde schijftype
                ElseIf BBIDRV = -1 Then
                    ' Converts the drive letter to a number from 1 upward: "A" becomes Chr(1) and
                    ' "C" becomes Chr(3).
                    Mid(lsInputAarray, 17, 1) = Chr(Asc(UCase(Left(CurDir(), 1))) - 64) 'Harde schijftype
                Else
                    Mid(lsInputAarray, 17, 1) = Chr(Asc(UCase(Left(CurDir(), 1))) - 64) 'Harde schijftype
                End If
                Mid(lsInputAarray, 19, liLicenseNameLength + 1) = lsLicenseName & Chr(0) 'Licentie-naam
                Mid(lsInputAarray, 33, 1) = Chr(1) 'BBI_extention
                Mid(lsInputAarray, 34, 1) = Chr(0) 'Versleutelen & comprimeren
                ' Value 2 asks for a full check. Value 1 switches VERPROT32CALL_Cryptolicensing
                ' into the mode that only lowers CurrentExecutions, which the error paths below
                ' use.
                Mid(lsInputAarray, 39, 1) = Chr(2) 'LE (2=Data moet beschikbaar zijn)
                Mid(lsInputAarray, 41, 1) = Chr(1) 'BacNet-modus bestaat
                Mid(lsInputAarray, 48, 1) = Chr(0) 'Licentietype = 1=Licentie-evaluatie, 2=Dongle-evaluatie, 0=Geen speciaal
                Mid(lsInputAarray, 102, 1) = Chr(0) 'Toestaan van netwerk gebruik 0=Nee, >0= Ja
                Mid(lsInputAarray, 113, 1) = Chr(6) 'Netwerk protocollen = 1=NW, 2=TCP, 3=NW+TCP, 4=SR, 5=NW+SR, 6=TCP+SR, 7=NW+TCP+SR
                Mid(lsInputAarray, 114, 6) = "ARABAS"
                VERPROT32CALL_Cryptolicensing(lsInputAarray, ProperPath(loc0), lsAppLicense)

                ' The helper writes a length of 15 with user data, or 0 without it. Only lengths
                ' from 1 to 15 copy the field, trimmed and in upper case.
                If (Asc(Mid(lsInputAarray, 145, 1)) > 0) And (Asc(Mid(lsInputAarray, 145, 1)) <= 15) Then
                    ' Read user field in CopyProtectionUser
                    If gbErrorLog Then ToLog("Lees userfield")
                    lpaarde = Asc(Mid(lsInputAarray, 145, 1))
                    gs1 = UCase(Trim(Mid(lsInputAarray, 146, lpaarde)))
                    lsCopyProtectionUser = gs1
                Else
                End If
                ' Byte 2 is 255 only on full success. Any other value comes from an early exit in
                ' the helper, and none of those exits set byte 3. A corrupt file (0) or a licence
                ' with several limits (1) therefore reaches the serial test below and returns
                ' "ERROR2".
                Select Case Asc(Mid(lsInputAarray, 2, 1))
                    ' Licentie_bestaat
                    Case Is <> 255
                        If gbErrorLog Then ToLog("Licentie niet gevonden")
                        If BBIDRV = 0 Then
                            BBICryptolicensingSub = "ERROR1|" & Str(Asc(Mid(lsInputAarray, 2, 1)))
                            Exit Function
                        Else
                            ' Return to our original directory.
                            ChDrive(UCase(Left(CurrentDir, 1)) & ":")
                            ChDir(CurrentDir)
                        End If
                    Case 255
                        If gbErrorLog Then ToLog("Licentie gevonden!")
                        ' Leaves the loop without restoring the directory. That is done just
                        ' before "OK" is returned.
                        Exit For
                End Select
            Else

                If BBIDRV = -1 Then
                    ' Return to our original directory.
                    ChDrive(UCase(Left(CurrentDir, 1)) & ":")
                    ChDir(CurrentDir)
                End If
            End If
        Next BBIDRV
        lsSerienumLicentie = ""
        ' Controleer of er een Licentie-ID is
        If (Asc(Mid(lsInputAarray, 3, 1)) = 0) Then
            BBICryptolicensingSub = "ERROR2"
            Exit Function
        Else
            lsSerienumLicentie = Trim(Mid(lsInputAarray, 49, 10))
        End If

        ' Indien geen Dongle ook geen LEP aftrekken
        If (Asc(Mid(lsInputAarray, 7, 1)) = 0) Then
            gev11 = -1

        Else
            ' Haal aantal uses in Array op
            gev = Asc(Mid(lsInputAarray, 35, 1))
            ' The remaining executions are stored low byte first. For example, 44 at position 35
            ' and 1 at position 36 give 44 + 256 × 1 = 300.
            gev2 = Asc(Mid(lsInputAarray, 36, 1))
            gev7 = 256 * gev2
            gev11 = gev + gev7
            ' Byte 37 is 1 when the component reports no executions left.
            If (Asc(Mid(lsInputAarray, 37, 1)) = 1) Then
                BBICryptolicensingSub = "ERROR_LEP"
                Exit Function
            End If
        End If

        ' Test op Licenced DongleProtect (LDP)
        If Asc(Mid(lsInputAarray, 107, 1)) = 0 Then
            ' GEEN LDP
        Else
            ' Status 0 means usage days remain. Status 2 means the component reported tampering
            ' and the licence was removed. Status 1 means the days have expired.
            liLDPStatus = Asc(Mid(lsInputAarray, 108, 1))
            If liLDPStatus = 0 Then
                ' MAX Usage-day programme-protection bestaat en mag nog worden uitgevoerd
            ElseIf liLDPStatus = 2 Then
                BBICryptolicensingSub = "ERROR_LDP_DATUMFOUT"
                Exit Function
            Else
                BBICryptolicensingSub = "ERROR_LDP_GEBLOKKEERD"
                Exit Function
            End If
        End If
        ' Test op Expiration Date Protection (EDP)
        If Asc(Mid(lsInputAarray, 40, 1)) = 0 Then
            ' GEEN EDP
        Else
            ' Status 0 means the expiry date is not reached. Status 2 comes from Status bit 1024,
            ' after which the licence is removed. Status 1 comes from bit 16.
            liEDPStatus = Asc(Mid(lsInputAarray, 38, 1))
            If liEDPStatus = 0 Then
                ' Expiration-day programme-protection bestaat en mag nog worden uitgevoerd
            ElseIf liEDPStatus = 2 Then
                BBICryptolicensingSub = "ERROR_EDP_DATUM"
                Exit Function
            Else
                BBICryptolicensingSub = "ERROR_EDP_GEBLOKKEERD"
                Exit Function
            End If
        End If
        ' Licentie-gegevens lezen

        ' Formateer Licentie-gegevens ophalen
        Licentie_gegevens_array = New String(Chr(0), 128)
        ' Request buffer for the floating-licence check. VERNLW32CALL_Cryptolicensing writes back
        ' byte 2 (status), 5 (maximum activations), 6 (current count) and 7 (already activated).
        Mid(Licentie_gegevens_array, 1, 1) = Chr(1)
        Mid(Licentie_gegevens_array, 3, 1) = Chr(0)
        Mid(Licentie_gegevens_array, 8, 1) = Chr(1)
        Mid(Licentie_gegevens_array, 19, liLicenseNameLength + 1) = lsLicenseName & Chr(0)
        VERNLW32CALL_Cryptolicensing(Licentie_gegevens_array, ProperPath(loc0), lsAppLicense)

        ' Only 255 and 1 let the check continue. A missing or empty URL yields 2, and a count out
        ' of range yields 3. Str adds a leading space, so a status of 3 returns
        ' "ERROR_NETLIMITFOUT| 3".
        Select Case Asc(Mid(Licentie_gegevens_array, 2, 1))
            Case Is = 255
                ' Licentie is gevonden
            Case Is = 1
                'maximum aantal netwerk gebruikers
            Case Else
                If gbErrorLog Then ToLog("BBICryptoLicensingSub fout")
                ' Before failing, byte 39 is set to 1 and the helper is called again, so the
                ' component's CurrentExecutions is lowered by one.
                Mid(lsInputAarray, 39, 1) = Chr(1)
                ' Restore executions
                If gbErrorLog Then ToLog("Restore executions")
                VERPROT32CALL_Cryptolicensing(lsInputAarray, ProperPath(loc0), lsAppLicense)
                BBICryptolicensingSub = "ERROR_NETLIMITFOUT|" & Str(Asc(Mid(Licentie_gegevens_array, 2, 1)))
                Exit Function
        End Select
        ' Status 1 skips this test. Otherwise byte 7 is 1 when Status bit 64 was set, and the
        ' method fails in the same way, lowering executions first.
        If Asc(Mid(Licentie_gegevens_array, 2, 1)) <> 1 Then
            If Asc(Mid(Licentie_gegevens_array, 7, 1)) = 0 Then
                ' Toegang blijft onbegrensd
            Else
                Mid(lsInputAarray, 39, 1) = Chr(1)
                ' Restore executions
                VERPROT32CALL_Cryptolicensing(lsInputAarray, ProperPath(loc0), lsAppLicense)
                BBICryptolicensingSub = "ERROR_MAXGEBRUIKERS"
                Exit Function
            End If
        End If

        gsAArray = lsInputAarray
        gsBarray = Licentie_gegevens_array

        ' Errors are ignored while restoring the directory, so a failed restore does not stop the
        ' method from returning "OK".
        On Error Resume Next
        ChDrive(UCase(Left(CurrentDir, 1)) & ":")
        ChDir(CurrentDir)
        On Error GoTo 0
        BBICryptolicensingSub = "OK"
        Exit Function


        ' An error has occurred.
ErrTrap:
        ' Reached only from the ChDrive and ChDir lines while the search folder is set. Resume
        ' Next continues with the statement after the one that failed.
        liErrorTest = 1
        Resume Next
    End Function
    ''' <summary>
    ''' Updates A in place. When byte 39 is 1 it only lowers CurrentExecutions. Otherwise it loads
    ''' the licence code from a local .cry file or from a licence server, checks the component's
    ''' Status flags and usage limits, and writes the results into A. Byte 2 is set to 255 only on
    ''' the final success path.
    ''' </summary>
    Sub VERPROT32CALL_Cryptolicensing(ByRef A As String,
                                                  ByVal lsCryLocation As String,
                                     ByRef lsAppLicense1 As LogicNPLicensing.CryptoLicense)
        If lsCryptoLicenceMachinecode = "" Then
            lsCryptoLicenceMachinecode = CryptoLicensingControlForm.AxCryptoLicense1.LocalMachineCodeAsString
        End If

        If gbErrorLog Then ToLog("VERPROT32CALL_Cryptolicensing Start")
        If gbErrorLog Then ToLog("lbToegangAkkoord=" & lbToegangAkkoord.ToString)
        ' When activation is refused, A is left exactly as the caller built it.
        If lbToegangAkkoord = False Then Exit Sub


        ' Restore mode: no file or server access and no buffer writes, only a decrease of one in
        ' CurrentExecutions.
        If Asc(Mid(A, 39, 1)) = 1 Then
            ' Licentie is geldig
            If gbErrorLog Then ToLog("Geldig: Asc(Mid(A, 39, 1)) = 1")
            CryptoLicensingControlForm.AxCryptoLicense1.CurrentExecutions = CryptoLicensingControlForm.AxCryptoLicense1.CurrentExecutions - 1
            If gbErrorLog Then ToLog("VERPROT32CALL_Cryptolicensing Exit A")
            Exit Sub
        End If

        Dim licLicenseFileName_IO As String = Nothing
        Dim doordLicenseFileName, xdoordLicenseFileName As Integer
        Dim lsLicenseCode As String

        ' Controleer op remote License Service URL
        Dim Dir2 As String
        Dim lsLicenseServiceURL As String = ""

        Dir2 = lsDirLicenseServiceURL
        If gbErrorLog Then ToLog("License file " & Dir2 & "LicenseServiceUrl.ini")


        ' The URL comes from the [General] URL entry of the ini file. An empty value or
        ' "NOFLOATING", in any letter case, selects the local .cry file.
        If System.IO.File.Exists(Dir2 & "LicenseServiceUrl.ini") Then
            Dim licFileNameToUse As String = Dir2 & "LicenseServiceUrl.ini"
            Dim IniLic As New iniFile(licFileNameToUse)
            lsLicenseServiceURL = IniLic.GetString("General", "URL", "")
        Else
            If gbErrorLog Then ToLog("INI file niet aanwezig, geen LicenseServiceURL beschikbaar")
            lsLicenseServiceURL = ""

        End If
        lsLicenseServiceURL = Trim(lsLicenseServiceURL)

        If (lsLicenseServiceURL = "") Or (lsLicenseServiceURL.ToUpper = "NOFLOATING") Then
            ' GEEN Floating License

            If gbErrorLog Then ToLog("Via locale CRY file")

            ' The file name is read as at most 9 characters from position 19 and cut at the first
            ' Chr(0). For example, "ABC" followed by Chr(0) becomes "ABC.cry".
            licLicenseFileName_IO = Trim(Mid(A, 19, 9))
            Do
                doordLicenseFileName = InStr(1, licLicenseFileName_IO, vbNullChar)
                If doordLicenseFileName = 0 Then Exit Do
                licLicenseFileName_IO = Mid(licLicenseFileName_IO, 1, doordLicenseFileName - 1)
            Loop
            licLicenseFileName_IO = licLicenseFileName_IO & ".cry"
            xdoordLicenseFileName = 0
            Dim FileHandle As Integer
            FileHandle = FreeFile() ' Get unused file number.
            ' Open the file.
            On Error GoTo ErrorHandler
            ' If opening fails, ErrorHandler sets xdoordLicenseFileName to 1 and execution resumes
            ' at the next line. Byte 2 then becomes Chr(0) and the sub returns.
            FileOpen(FileHandle, lsCryLocation & licLicenseFileName_IO, OpenMode.Input,,, -1)
            On Error GoTo 0
            If xdoordLicenseFileName = 1 Then
                ' CLlicense.cry file werd niet gevonden
                Mid(A, 2, 1) = Chr(0)
                If gbErrorLog Then ToLog("VERPROT32CALL_Cryptolicensing Exit B")
                Exit Sub
            Else
                Mid(A, 2, 1) = Chr(255)
            End If
            ' Only the first line of the .cry file is used as the licence code.
            lsLicenseCode = LineInput(FileHandle)
            FileClose(FileHandle)
            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True
            CryptoLicensingControlForm.AxCryptoLicense1.ValidationKey = lsValidationKey
        Else
            ' Controleer via Floating License Server

            If gbErrorLog Then ToLog("Via License Server")

            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True

            CryptoLicensingControlForm.AxCryptoLicense1.LicenseServiceURL = lsLicenseServiceURL

            lsLicenseCode = ""
            ' Errors from the web query are suppressed. lsLicenseCode then stays empty, and the
            ' empty code is still loaded into the component below.
            On Error Resume Next
            lsLicenseCode = CryptoLicensingControlForm.AxCryptoLicense1.QueryWebService(lsQueryCode)
            Dim errcode As Integer
            errcode = Err.Number
            On Error GoTo 0

            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True
            CryptoLicensingControlForm.AxCryptoLicense1.ValidationKey = lsValidationKeyFloatingLicense


        End If

        ' ResetStatus is called after the new code is assigned so that the Status flags read below
        ' refer to this code.
        CryptoLicensingControlForm.AxCryptoLicense1.LicenseCode = lsLicenseCode
        CryptoLicensingControlForm.AxCryptoLicense1.ResetStatus()
        If lsLicenseServiceURL <> "" Then
            CryptoLicensingControlForm.AxCryptoLicense1.LicenseServiceSettingsFilePath = lsLicenseServiceSettingsFilePath
        End If



        ' First check to make sure the license is valid!

        If gbErrorLog Then ToLog("Status: " & CryptoLicensingControlForm.AxCryptoLicense1.Status.ToString)
        ' Any nonzero Status counts as True here. Only bits 4, 262144, 131072 and 1048576 end the
        ' sub, with byte 2 set to 0, 2, 3 or 4. Other bits fall through to the limit checks and
        ' can still end with 255.
        If CryptoLicensingControlForm.AxCryptoLicense1.Status Then
            If gbErrorLog Then ToLog("Invalid!")

            ' License is not valid, so give the license info to the user.
            ' The Status property is composed of several flags, let's get the important ones.
            If CryptoLicensingControlForm.AxCryptoLicense1.IsEvaluationExpired Or
                     (CryptoLicensingControlForm.AxCryptoLicense1.Status And 16L) = 16L Then
                ' De evaluatie licentie is verlopen of geblokkeerd door systeemklok manipulatie of API hooks

            End If

            If (CryptoLicensingControlForm.AxCryptoLicense1.Status And 4L) = 4L Then
                ' Licentiebestand is corrupt
                Mid(A, 2, 1) = Chr(0)
                If gbErrorLog Then ToLog("VERPROT32CALL_Cryptolicensing Exit C")
                Exit Sub
            End If


            If CryptoLicensingControlForm.AxCryptoLicense1.Status And 262144L Then
                ' Only for network checks
                Mid(A, 2, 1) = Chr(2)
                Exit Sub

            End If


            ' When gbOntwikkelomgeving is True, the 131072 bit is not checked.
            If gbOntwikkelomgeving = False Then
                If CryptoLicensingControlForm.AxCryptoLicense1.Status And 131072L Then
                    ' Licence gebied is not set!
                    Mid(A, 2, 1) = Chr(3)
                    Exit Sub

                End If
            End If


            If CryptoLicensingControlForm.AxCryptoLicense1.Status And 1048576L Then
                ' License structure is invalid or outdated.
                Mid(A, 2, 1) = Chr(4)
                Exit Sub
            End If


        End If

        ' Validate license usage counters!

        Dim lpaarde2 As Integer = 0
        ' lpaarde2 counts the executions, expiry-date and usage-day limits, and lpaarde3 counts
        ' the unique-day and runtime limits.
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxExecutions Then
            lpaarde2 = lpaarde2 + 1
        End If
        If CryptoLicensingControlForm.AxCryptoLicense1.HasDateExpires Then
            lpaarde2 = lpaarde2 + 1
        End If
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxUsageDays Then
            lpaarde2 = lpaarde2 + 1
        End If

        Dim lpaarde3 As Integer
        lpaarde3 = 0
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxUniqueUsageDays Then
            lpaarde3 = lpaarde3 + 1
        End If
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxCumulativeRuntime Then
            lpaarde3 = lpaarde3 + 1
        End If
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxRuntime Then
            lpaarde3 = lpaarde3 + 1
        End If


        ' Indien meerdere gebruiksbeperkingen ingesteld zijn voor 1 licentie
        If (lpaarde2 > 1) Or (lpaarde3 > 0) Then
            ' Set when two limits of the first group, or any limit of the second group, are
            ' present. For example, a licence with both an execution count and an expiry date
            ' gives lpaarde2 = 2 and byte 2 = 1.
            Mid(A, 2, 1) = Chr(1)
            If gbErrorLog Then ToLog("VERPROT32CALL_Cryptolicensing Exit D")
            Exit Sub
        End If

        If gbErrorLog Then ToLog("Test serial number")
        ' Controleer of serienummer aanwezig is.

        If Mid(A, 48, 1) = Chr(0) Then
            If gbErrorLog Then ToLog("Waarde Chr(0)")
            Mid(A, 3, 1) = Chr(1) ' Laat  forceren van serienummer toe.
            ' The ID is trimmed and padded to exactly ten characters at 49–58. Any characters
            ' beyond ten have their count stored at 65 and are copied from 66. A 14-character ID
            ' puts Chr(4) at 65 and its last four characters at 66–69.
            Mid(A, 49, 10) = Left(Trim(Left(Trim(CryptoLicensingControlForm.AxCryptoLicense1.ID), 10)) &
                                     "          ", 10)

            If Len(Trim(CryptoLicensingControlForm.AxCryptoLicense1.ID)) > 10 Then
                Mid(A, 65, 1) = Chr(Len(Trim(CryptoLicensingControlForm.AxCryptoLicense1.ID)) - 10)
                Mid(A, 66, Len(Trim(CryptoLicensingControlForm.AxCryptoLicense1.ID)) - 10) = Mid(CryptoLicensingControlForm.AxCryptoLicense1.ID, 11, Len(Trim(CryptoLicensingControlForm.AxCryptoLicense1.ID)) - 10)
            Else
                Mid(A, 65, 1) = Chr(0)
            End If
        ElseIf Mid(A, 48, 1) = Chr(1) Then
            If gbErrorLog Then ToLog("Waarde Chr(1)")
            Mid(A, 3, 1) = Chr(0)
        ElseIf Mid(A, 48, 1) = Chr(2) Then
            If gbErrorLog Then ToLog("Waarde Chr(2)")
            Mid(A, 3, 1) = Chr(0)
        ElseIf Mid(A, 48, 1) = Chr(3) Then
            If gbErrorLog Then ToLog("Waarde Chr(3)")
            Mid(A, 3, 1) = Chr(0)

        End If

        If gbErrorLog Then ToLog("Test User String")
        If CryptoLicensingControlForm.AxCryptoLicense1.HasUserData Then
            If gbErrorLog Then ToLog("HasUserData=True")
            If gbErrorLog Then ToLog("HasUserData=" & Left(CryptoLicensingControlForm.AxCryptoLicense1.UserData & "               ", 15))
            Mid(A, 145, 1) = Chr(15)
            ' User data is padded or cut to exactly 15 characters, matching the length byte of 15.
            ' Byte 12 is cleared in both branches.
            Mid(A, 146, 15) = Left(CryptoLicensingControlForm.AxCryptoLicense1.UserData &
                                                  "               ", 15)
            Mid(A, 12, 1) = Chr(0)
        Else
            If gbErrorLog Then ToLog("HasUserData=FALSE")
            Mid(A, 145, 1) = Chr(0)
            Mid(A, 12, 1) = Chr(0)

        End If


        If gbErrorLog Then ToLog("Test LDP HasMaxUsageDays")
        Dim dblRemain As Integer
        Dim highbyte As Integer
        Dim lowbyte As Integer
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxUsageDays Then
            If gbErrorLog Then ToLog("HasMaxUsageDays=True")
            If CryptoLicensingControlForm.AxCryptoLicense1.IsEvaluationTampered Then
                If gbErrorLog Then ToLog("IsEvaluationTampered=True")
                ' Tampering sets LDP status 2 and removes the stored licence through the component
                ' in file storage mode.
                Mid(A, 108, 1) = Chr(2)
                ' The time limit has expired!  Remove the evaluation license.
                CryptoLicensingControlForm.AxCryptoLicense1.StorageMode = LogicNPLicensing.LicenseStorageMode.LS_File
                CryptoLicensingControlForm.AxCryptoLicense1.FileStoragePath = licLicenseFileName_IO
                CryptoLicensingControlForm.AxCryptoLicense1.Remove()
                CryptoLicensingControlForm.AxCryptoLicense1.ResetStatus()
            Else
                If CryptoLicensingControlForm.AxCryptoLicense1.IsEvaluationExpired Then
                    If gbErrorLog Then ToLog("IsEvaluationExpired=True")
                    Mid(A, 108, 1) = Chr(1)
                Else
                    If gbErrorLog Then ToLog("IsEvaluationTampered=FALSE en IsEvaluationExpired=FALSE")
                    Mid(A, 108, 1) = Chr(0)
                End If
            End If
            Mid(A, 107, 1) = Chr(1)
            ' Remaining days are split into bytes. 300 gives a high byte of 1 and a low byte of
            ' 44, stored low first at 103 and high at 104.
            dblRemain = CryptoLicensingControlForm.AxCryptoLicense1.RemainingUsageDays
            highbyte = dblRemain \ 256
            lowbyte = dblRemain - (highbyte * 256)
            Mid(A, 103, 1) = Chr(lowbyte)
            Mid(A, 104, 1) = Chr(highbyte)

            If gbErrorLog Then ToLog("Remaining days for LDP: " & Chr(lowbyte).ToString & "   " & Chr(highbyte).ToString)

        Else
            If gbErrorLog Then ToLog("HasMaxUsageDays=False")
            Mid(A, 107, 1) = Chr(0)
        End If


        If gbErrorLog Then ToLog("Test LEP of HasMaxExecutions")
        If CryptoLicensingControlForm.AxCryptoLicense1.HasMaxExecutions Then
            If gbErrorLog Then ToLog("HasMaxExecutions=TRUE")
            ' Aanduiding dat LEP actief is
            Mid(A, 7, 1) = Chr(1)
            ' Byte 7 marks the execution limit as active. Byte 37 is 1 only when none are left,
            ' and positions 35–36 hold the remaining count, low byte first.
            If CryptoLicensingControlForm.AxCryptoLicense1.RemainingExecutions = 0 Then
                If gbErrorLog Then ToLog("Status 1")
                Mid(A, 37, 1) = Chr(1)
            Else
                If gbErrorLog Then ToLog("Status Overige")
                Mid(A, 37, 1) = Chr(0)
            End If
            dblRemain = CryptoLicensingControlForm.AxCryptoLicense1.RemainingExecutions
            highbyte = dblRemain \ 256
            lowbyte = dblRemain - (highbyte * 256)
            Mid(A, 35, 1) = Chr(lowbyte)
            Mid(A, 36, 1) = Chr(highbyte)
        Else
            If gbErrorLog Then ToLog("HasMaxExecutions=FALSE")
            Mid(A, 7, 1) = Chr(0)
        End If


        ' Update the license's expiration date.
        If gbErrorLog Then ToLog("Test EDP of HasDateExpires")
        If CryptoLicensingControlForm.AxCryptoLicense1.HasDateExpires Then
            If gbErrorLog Then ToLog("HasDateExpires=TRUE")
            ' Bit 1024 takes precedence over bit 16, so when both are set the status is 2 and the
            ' licence is removed.
            If (CryptoLicensingControlForm.AxCryptoLicense1.Status And 1024L) = 1024L Then
                If gbErrorLog Then ToLog("Status 1")
                Mid(A, 38, 1) = Chr(2)
                ' The time limit has expired!  Remove the evaluation license.
                CryptoLicensingControlForm.AxCryptoLicense1.StorageMode = LogicNPLicensing.LicenseStorageMode.LS_File
                CryptoLicensingControlForm.AxCryptoLicense1.FileStoragePath = licLicenseFileName_IO
                CryptoLicensingControlForm.AxCryptoLicense1.Remove()
                CryptoLicensingControlForm.AxCryptoLicense1.ResetStatus()
                'Eval geblokkeerd of verlopen
            ElseIf (CryptoLicensingControlForm.AxCryptoLicense1.Status And 16L) = 16L Then
                If gbErrorLog Then ToLog("Status 2")
                Mid(A, 38, 1) = Chr(1)
            Else
                If gbErrorLog Then ToLog("Status Overige")
                ' Verval datum nog niet bereikt
                Mid(A, 38, 1) = Chr(0)
            End If
            If gbErrorLog Then ToLog("Trace A")
            Mid(A, 40, 1) = Chr(1)
            If gbErrorLog Then ToLog("Trace B")
            Dim lsEDP As String
            ' The dd-MM-yyyy format puts the day at positions 1–2, the month at 4–5 and the year
            ' at 7–10. The year is stored high byte first at 43 and 44, unlike the low-first
            ' counters, and the day and month go to 45 and 46.
            lsEDP = (Format(CryptoLicensingControlForm.AxCryptoLicense1.DateExpires, "dd-MM-yyyy"))
            If gbErrorLog Then ToLog("Trace B1")
            dblRemain = CInt(CSng(Mid(lsEDP, 7, 4)))
            highbyte = dblRemain \ 256
            lowbyte = dblRemain - (highbyte * 256)
            Mid(A, 43, 1) = Chr(highbyte)
            Mid(A, 44, 1) = Chr(lowbyte)

            Mid(A, 45, 1) = Chr(CInt(CSng(Mid(lsEDP, 1, 2))))
            Mid(A, 46, 1) = Chr(CInt(CSng(Mid(lsEDP, 4, 2))))
            If gbErrorLog Then ToLog("Trace C")
        Else
            If gbErrorLog Then ToLog("HasDateExpires=FALSE")
            Mid(A, 40, 1) = Chr(0)
        End If

        If gbErrorLog Then ToLog("Trace D")
        ' Licentie is aanwezig
        Mid(A, 2, 1) = Chr(255)
        If gbErrorLog Then ToLog("VERPROT32CALL_Cryptolicensing Exit Correct!")
        Exit Sub
        ' An error has occurred.
ErrorHandler:
        ' Reached only from the FileOpen guard. The flag is tested right after the open.
        xdoordLicenseFileName = 1
        Resume Next
    End Sub
    ''' <summary>
    ''' Updates B in place with the floating-licence result. A missing URL gives byte 2 = 2, and
    ''' "NoFloating" or a licence with non-floating activations gives 255. Otherwise the server
    ''' counts are written to bytes 5–7, with 3 when the count is out of range and 255 on success.
    ''' </summary>
    Sub VERNLW32CALL_Cryptolicensing(ByRef B As String, ByVal lsCryLocation As String, ByRef lsAppLicense As LogicNPLicensing.CryptoLicense)
        If gbErrorLog Then ToLog("VERNLW32CALL_Cryptolicensing Start")
        If gbErrorLog Then ToLog("lbToegangAkkoord=" & lbToegangAkkoord.ToString)
        ' When activation is refused, B keeps Chr(0) at byte 2, which BBICryptolicensingSub
        ' reports as "ERROR_NETLIMITFOUT| 0".
        If lbToegangAkkoord = False Then Exit Sub
        '
        ' Check met Crypto if floating license is OK
        Dim maxActivations As Integer
        Dim currentActivationCount As Long

        'Check LicenceServiceURL.INI file whether License Server service must be used.
        Dim lsLicenseServiceURL As String = ""

        Dim licfile As String = lsDirLicenseServiceURL

        If gbErrorLog Then ToLog("License file " & licfile & "LicenseServiceUrl.ini")

        If System.IO.File.Exists(licfile & "LicenseServiceUrl.ini") Then
            Dim licFileNameToUse As String = licfile & "LicenseServiceUrl.ini"
            Dim IniLic As New iniFile(licFileNameToUse)
            lsLicenseServiceURL = IniLic.GetString("General", "URL", "")
        Else
            If gbErrorLog Then ToLog("INI file niet aanwezig, geen LicenseServiceURL beschikbaar")
            lsLicenseServiceURL = ""

        End If
        lsLicenseServiceURL = Trim(lsLicenseServiceURL)

        If lsLicenseServiceURL <> "" Then
            CryptoLicensingControlForm.AxCryptoLicense1.LicenseServiceSettingsFilePath = lsLicenseServiceSettingsFilePath
        End If


        If lsLicenseServiceURL = "" Then
            If gbErrorLog Then ToLog("VERNLW32CALL_Cryptolicensing Exit A No URL")
            Mid(B, 2, 1) = Chr(2)
            Exit Sub
        ElseIf lsLicenseServiceURL.ToLower = "NoFloating".ToLower Then
            If gbErrorLog Then ToLog("VERNLW32CALL_Cryptolicensing Exit A NoFloating")
            Mid(B, 2, 1) = Chr(255)
            Exit Sub
        Else
            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True
            CryptoLicensingControlForm.AxCryptoLicense1.ValidationKey = lsValidationKeyFloatingLicense
            ' Controleer via Floating License Server
            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True

            CryptoLicensingControlForm.AxCryptoLicense1.LicenseServiceURL = lsLicenseServiceURL


            Dim lsLicenseCode As String = ""
            On Error Resume Next
            ' Query errors are suppressed, so the checks below run on whatever state the component
            ' holds after the call.
            lsLicenseCode = CryptoLicensingControlForm.AxCryptoLicense1.QueryWebService(lsQueryCode)
            Dim errcode As Integer
            errcode = Err.Number
            On Error GoTo 0

            CryptoLicensingControlForm.AxCryptoLicense1.ResetStatus()

            ' Activations for this Licence must be floating
            If Not CryptoLicensingControlForm.AxCryptoLicense1.ActivationsAreFloating Then

                If gbErrorLog Then ToLog("VERNLW32CALL_Cryptolicensing Exit C")
                Mid(B, 2, 1) = Chr(255)
                Exit Sub
            End If

            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True
            CryptoLicensingControlForm.AxCryptoLicense1.ValidationKey = lsValidationKeyFloatingLicense
            CryptoLicensingControlForm.AxCryptoLicense1.IncludeProcessIDInMachineCode = True
            CryptoLicensingControlForm.AxCryptoLicense1.LicenseServiceURL = lsLicenseServiceURL
            ' Lowers CurrentExecutions by one, the same change VERPROT32CALL_Cryptolicensing makes
            ' in its restore mode.
            CryptoLicensingControlForm.AxCryptoLicense1.CurrentExecutions = CryptoLicensingControlForm.AxCryptoLicense1.CurrentExecutions - 1

            ' Get the floating license counter values.
            maxActivations = CryptoLicensingControlForm.AxCryptoLicense1.MaxActivations
            If gbErrorLog Then ToLog("MaxActivations=" & maxActivations.ToString)
            ' Stored as a single character, so the value is kept to one byte position.
            Mid(B, 5, 1) = Chr(maxActivations)

            If gbErrorLog Then ToLog("GetCurrentActivationCount=" & CryptoLicensingControlForm.AxCryptoLicense1.GetCurrentActivationCount.ToString)
            ' One is subtracted from the server count. A count of 0 gives -1, and a count of 7
            ' with a maximum of 5 gives 6. Both are out of range and produce byte 2 = 3.
            currentActivationCount = CryptoLicensingControlForm.AxCryptoLicense1.GetCurrentActivationCount - 1
            If gbErrorLog Then ToLog("currentActivationCount=" & currentActivationCount.ToString)
            If currentActivationCount < 0 Or currentActivationCount > maxActivations Then
                ' The license is already at its max number of activations so fail.
                If gbErrorLog Then ToLog("VERNLW32CALL_Cryptolicensing Exit D")
                Mid(B, 2, 1) = Chr(3)
                Exit Sub
            End If


            ' Preset to 0 so that byte 6 still holds 0 if the Chr conversion below raises an error
            ' while errors are suppressed.
            Mid(B, 6, 1) = Chr(0)

            On Error Resume Next
            Mid(B, 6, 1) = Chr(currentActivationCount)
            If gbErrorLog Then ToLog("currentActivationCount=" & Chr(currentActivationCount).ToString)
            On Error GoTo 0


            ' Check whether the license machine code is already activated.
            If (CryptoLicensingControlForm.AxCryptoLicense1.Status And 64L) = 64L Then
                Mid(B, 7, 1) = Chr(1)
            Else
                Mid(B, 7, 1) = Chr(0)
            End If
            Mid(B, 2, 1) = Chr(255)
            If gbErrorLog Then ToLog("VERNLW32CALL_Cryptolicensing Exit Correct!")
            Exit Sub
            ' An error has occurred.
ErrorHandler:
            errcode = 1
            Resume Next
        End If

    End Sub

    ''' <summary>
    ''' Sets ReleaseHeartbeatSlotOnDispose and then disposes the component, with all errors ignored.
    ''' The form's component cannot be used after this, and a later BBICryptolicensingSub call
    ''' creates a new form.
    ''' </summary>
    Sub ReleaseLicense()

        ' Release activations, which will remove this computer from the list of
        ' activated machines, freeing a license location.
        On Error Resume Next
        CryptoLicensingControlForm.AxCryptoLicense1.ReleaseHeartbeatSlotOnDispose = True

        CryptoLicensingControlForm.AxCryptoLicense1.Dispose()
        On Error GoTo 0

    End Sub
End Class
