Imports VelroVan
Namespace Global.Activation
Friend Module LicenseSettings

    Public StatusCode As Integer

    ''' <summary>
    ''' Fields of one license entry; nothing in this module reads or fills them.
    ''' </summary>
    Public Structure LicenseRecord
        Dim Ticks As Long
        Dim IssuedOn As DateTime
        Dim ProductCode As String
        Dim CustomerName As String
        Dim MachineId As String
        Dim Signature As String
        Dim Edition As String
    End Structure

    ''' <summary>
    ''' The array is Nothing until assigned, so reading Length or indexing it before then throws.
    ''' </summary>
    Public Records() As LicenseRecord

    Public ProductKey As String
    ''' <summary>
    ''' Unlike ProductKey, these strings start empty rather than Nothing, so they can be compared or
    ''' concatenated at once.
    ''' </summary>
    Public ActivationEndpoint As String = ""
    Public LastError As String = ""
    Public LastMessage As String = ""
    Public FallbackEndpoint As String = ""
    Public Token As String = ""
    Public Nonce As String = ""

    ''' <summary>
    ''' Ignores all eleven arguments and returns Nothing, so callers get no request text.
    ''' </summary>
    Function BuildActivationRequest(ByVal productKey As String, ByVal machineId As String, ByVal customerName As String, ByVal productCode As String, ByVal edition As String, ByVal signature As String, ByVal count As Integer, ByVal token As String, ByVal nonce As String, ByVal endpoint As String, ByVal extra As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing whatever the text and salt.
    ''' </summary>
    Function ComputeHash(ByVal text As String, ByVal salt As String) As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True for any key, including Nothing or empty, without inspecting it.
    ''' </summary>
    Function IsKeyValid(ByVal key As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returns True for any data and signature pair without reading either.
    ''' </summary>
    Function IsSignatureValid(ByVal data As String, ByVal signature As String) As Boolean
        Return True
    End Function

End Module
End Namespace
