' A Windows Forms window class that declares three private string fields and a component container
' but no logic.
Partial Public Class Configuratie
    Inherits System.Windows.Forms.Form
#Region "Private declarations"
    Private lsModusEnd As String
    Private openFileName As String
    Private folderName As String
    Private components As System.ComponentModel.IContainer

#End Region


#Region "Controls"

#End Region

#Region "Private declarations"

#End Region

End Class
