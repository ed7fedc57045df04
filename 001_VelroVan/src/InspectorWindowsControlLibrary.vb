Namespace Global.InspectorWindowsControlLibrary
    ''' <summary>
    ''' The contents of one inspector tab, which the main window reaches by name and position:
    ''' GroupBoxGegevens with labelInformation (version details) on top, and SplitContainer1 below,
    ''' whose first panel holds a group box with the send history and whose second panel holds a
    ''' group box with the received history, each a tiled ListView.
    ''' </summary>
    Public Class InspectorWindowsControlLibrary
        Inherits System.Windows.Forms.UserControl

        Public Sub New()
            Dim loGegevens As New GroupBox With {.Name = "GroupBoxGegevens", .Location = New Point(6, 3), .Size = New Size(760, 40)}
            loGegevens.Controls.Add(New Label With {.Name = "labelInformation", .Location = New Point(8, 16), .AutoSize = True})
            Dim loSplit As New SplitContainer With {.Name = "SplitContainer1", .Orientation = Orientation.Horizontal, .Location = New Point(6, 48), .Size = New Size(760, 400)}
            For Each loPanel As SplitterPanel In New SplitterPanel() {loSplit.Panel1, loSplit.Panel2}
                Dim loGroup As New GroupBox With {.Dock = DockStyle.Fill}
                loGroup.Controls.Add(New ListView With {.Dock = DockStyle.Fill, .View = View.Tile, .TileSize = New Size(730, 15), .HideSelection = False})
                loPanel.Controls.Add(loGroup)
            Next
            Me.Controls.Add(loGegevens)
            Me.Controls.Add(loSplit)
            Me.Dock = DockStyle.Fill
        End Sub
    End Class
End Namespace
