' Stand-in for the LogicNP CryptoLicensing ActiveX control and its interop assemblies
' (Interop.LogicNPLicensing.dll, AxInterop.LogicNPLicensing.dll), which are Windows COM and absent
' here. It holds only the members CryptoLicensingClass calls and never accepts a licence: Status
' always reports an invalid licence, no limits or user data are present and the licence service
' answers nothing.
Namespace Global.LogicNPLicensing
    Public Interface CryptoLicense
    End Interface

    Public Enum LicenseStorageMode
        LS_File = 1
    End Enum
End Namespace

Namespace Global.AxLogicNPLicensing
    Public Class AxCryptoLicense
        Inherits System.Windows.Forms.Control

        ''' <summary>Bit 4 is "licence code invalid or corrupt": no licence is ever valid.</summary>
        Public Const StatusInvalid As Integer = 4

        Public Property IncludeProcessIDInMachineCode As Boolean
        Public Property ValidationKey As String = ""
        Public Property LicenseServiceURL As String = ""
        Public Property LicenseCode As String = ""
        Public Property LicenseServiceSettingsFilePath As String = ""
        Public Property StorageMode As LogicNPLicensing.LicenseStorageMode
        Public Property FileStoragePath As String = ""
        Public Property CurrentExecutions As Integer
        Public Property ReleaseHeartbeatSlotOnDispose As Boolean

        Public ReadOnly Property LocalMachineCodeAsString As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property Status As Integer
            Get
                Return StatusInvalid
            End Get
        End Property

        Public ReadOnly Property IsEvaluationExpired As Boolean = False
        Public ReadOnly Property IsEvaluationTampered As Boolean = False
        Public ReadOnly Property HasMaxExecutions As Boolean = False
        Public ReadOnly Property HasDateExpires As Boolean = False
        Public ReadOnly Property HasMaxUsageDays As Boolean = False
        Public ReadOnly Property HasMaxUniqueUsageDays As Boolean = False
        Public ReadOnly Property HasMaxCumulativeRuntime As Boolean = False
        Public ReadOnly Property HasMaxRuntime As Boolean = False
        Public ReadOnly Property HasUserData As Boolean = False
        Public ReadOnly Property ActivationsAreFloating As Boolean = False
        Public ReadOnly Property ID As String = ""
        Public ReadOnly Property UserData As String = ""
        Public ReadOnly Property RemainingUsageDays As Integer = 0
        Public ReadOnly Property RemainingExecutions As Integer = 0
        Public ReadOnly Property MaxActivations As Integer = 0
        Public ReadOnly Property DateExpires As Date = Date.MinValue

        ''' <summary>There is no licence service: the answer is always empty.</summary>
        Public Function QueryWebService(ByVal query As String) As String
            Return ""
        End Function

        Public Function GetCurrentActivationCount() As Long
            Return 0
        End Function

        Public Sub ResetStatus()
        End Sub

        Public Sub Remove()
        End Sub
    End Class
End Namespace
