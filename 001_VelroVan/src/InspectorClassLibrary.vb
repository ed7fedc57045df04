Namespace Global.InspectorClassLibrary
    ''' <summary>One inspector; the main window names the inspector's tab after it.</summary>
    Public Class Inspector
        Public Property InspectorName As String = ""
    End Class

    ''' <summary>The inspectors of the main window.</summary>
    Public Class Inspectors
        Inherits List(Of Inspector)
    End Class
End Namespace
