Imports System.IO
Imports System.Xml

''' <summary>
''' Exchange with Syrilin: an XML file in the import folder becomes an asbestos assignment, and an
''' asbestos result from a handheld goes back to the export folder as XML of the same form
''' (Syrilin-Export.xsd: Project and its lines).
''' </summary>
Public Module SyrilinImExport
    Private ReadOnly moVerwerker As New VerwerkXMLSyrilin

    Public Sub Syrilin_Importeer(ByVal lsFile As String)
        moVerwerker.VerwerkEenImportFile(lsFile)
    End Sub

    ''' <summary>Writes the lines of an .ASB result as &lt;name&gt;.XML into the Syrilin export folder.</summary>
    Public Sub Syrilin_Exporteer(ByVal lsFile As String)
        Try
            Dim lsNaam As String = Path.GetFileNameWithoutExtension(lsFile)
            Using loWriter As XmlWriter = XmlWriter.Create(gsDirXMLSyrilinExport & lsNaam & ".XML", New XmlWriterSettings With {.Indent = True})
                loWriter.WriteStartElement("Syrilin")
                loWriter.WriteElementString("Project", lsNaam)
                For Each lsRegel As String In File.ReadAllLines(lsFile, System.Text.Encoding.Default)
                    If lsRegel <> "" Then loWriter.WriteElementString("Regel", lsRegel)
                Next
                loWriter.WriteEndElement()
            End Using
            ToLog("Syrilin export " & lsFile)
        Catch ex As Exception
            ToLog("Syrilin export " & lsFile & " fout: " & ex.Message)
        End Try
    End Sub
End Module
