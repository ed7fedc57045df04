''' <summary>
''' Hidden form that hosts the CryptoLicensing control for CryptoLicensingClass.
''' </summary>
Public Class frmCryptoLicensingControlForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents AxCryptoLicense1 As AxLogicNPLicensing.AxCryptoLicense

    Public Sub New()
        MyBase.New()
        Me.AxCryptoLicense1 = New AxLogicNPLicensing.AxCryptoLicense()
        Me.AxCryptoLicense1.Name = "AxCryptoLicense1"
        Me.Controls.Add(Me.AxCryptoLicense1)
        Me.Name = "frmCryptoLicensingControlForm"
    End Sub
End Class
