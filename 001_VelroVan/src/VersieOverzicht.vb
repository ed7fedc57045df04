' Lists one row per project tab of frmHoofdmenu's TabControl1 (its name plus the Version and Date
' values read from an ini file) in a three-column grid, and prints that grid across as many pages
' as needed. VulOverzicht fills the grid on Load. The printer reads only the grid, so the printout
' matches what the form shows. liFrom and liPage hold print progress between PrintPage events, so
' btnPrint_Click must reset them before each Print call.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Drawing.Printing

Public Class VersieOverzicht

    ''' <summary>
    ''' Count of grid rows already printed in the current job. The next page resumes at row liFrom +
    ''' 1.
    ''' </summary>
    Private liFrom As Integer
    ''' <summary>
    ''' Page counter for the current job. It is incremented at the start of each page, so the first
    ''' page shows "- 1 -".
    ''' </summary>
    Private liPage As Integer

    Private Sub VersieOverzicht_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 650
        Me.Height = 467
        Me.Icon = frmHoofdmenu.Icon
        Application.DoEvents()
        Me.CenterToScreen()

        Application.DoEvents()
        Me.Text = TEKST(1847)
        Label11.Text = TEKST(1847) 'title
        btnPrint.Text = TEKST(317) 'afdrukken

        VulOverzicht()

    End Sub

    Private WithEvents docToPrint As New PrintDocument 'Instantiate print Document in the class
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Dim result As DialogResult

        PrintDialog1.ShowHelp = False
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.Document = docToPrint 'Assign PrintDoc to printDialog Doc - This will assign all printdoc settings

        result = PrintDialog1.ShowDialog
        If result = DialogResult.OK Then

            docToPrint.DocumentName = gsSoftwareNaam & " - " & TEKST(1847)
            ' With OriginAtMargins, x = 0 in PrintPage is the left margin, not the paper edge.
            ' Margins are in hundredths of an inch, so 30 is 0.3 inch.
            docToPrint.OriginAtMargins = True
            docToPrint.DefaultPageSettings.Margins.Left = 30
            docToPrint.DefaultPageSettings.Margins.Right = 30
            docToPrint.DefaultPageSettings.Margins.Top = 30
            docToPrint.DefaultPageSettings.Margins.Bottom = 30

            ' Both fields outlive a print job. Without this reset, a second print would start past
            ' the last row and continue the old page numbers.
            liFrom = 0
            liPage = 0
            docToPrint.Print()

        End If

    End Sub

    ''' <summary>
    ''' Runs once per page and redraws the title, date and column headers each time. It then prints
    ''' rows until the page fills. Fonts are disposed before every exit.
    ''' </summary>
    Private Sub document_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docToPrint.PrintPage

        Dim liHoffset As Double
        Dim liHmargin As Integer
        Dim liVmargin As Integer
        Dim pageWidth As Integer, pageHeight As Integer
        Dim lsTekst As String
        Dim pagestr As String
        Dim fontplain As Font
        Dim pen As Pen

        With docToPrint.DefaultPageSettings
            pageHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            pageWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            liHmargin = .Margins.Left
            liVmargin = .Margins.Top
        End With

        'bepaal paginanummer
        liPage = liPage + 1
        pagestr = "- " & liPage.ToString & " -"

        'titel
        liHoffset = 20
        lsTekst = TEKST(1847)
        fontplain = New Font("Arial", 14, FontStyle.Bold)
        e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 0, liHoffset)

        'datum
        liHoffset = liHoffset + 15 + 10
        lsTekst = TEKST(1852) & " " & System.DateTime.Now.Date
        fontplain.Dispose()
        fontplain = New Font("Arial", 10, FontStyle.Regular)
        e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 0, liHoffset)

        'lijn
        liHoffset = liHoffset + 15 + 10
        ' Adding half a 15-unit line places the rule between text lines. Here 20 + 25 + 25 + 7.5 =
        ' 77.5, which CInt rounds to 78. The header then starts at 85.
        liHoffset = liHoffset + (15 / 2)
        pen = Pens.Black
        e.Graphics.DrawLine(pen, 0, CInt(liHoffset), pageWidth, CInt(liHoffset))
        liHoffset = liHoffset + (15 / 2)

        'kolomtitels
        fontplain.Dispose()
        fontplain = New Font("Arial", 10, FontStyle.Bold)
        lsTekst = TEKST(1849)
        e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 0, liHoffset)

        lsTekst = TEKST(1850)
        e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 250, liHoffset)

        lsTekst = TEKST(1851)
        e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 350, liHoffset)

        'lijn
        liHoffset = liHoffset + 15
        liHoffset = liHoffset + (15 / 2)
        e.Graphics.DrawLine(pen, 0, CInt(liHoffset), pageWidth, CInt(liHoffset))
        ' Subtracting the half line leaves liHoffset at 100 (85 + 15 + 7.5 - 7.5). The first row's
        ' + 15 then puts it at 115.
        liHoffset = liHoffset - (15 / 2)


        fontplain.Dispose()
        fontplain = New Font("Arial", 10, FontStyle.Regular)

        ' The loop is 1-based and resumes after the rows printed on earlier pages. Cells are read
        ' at ii - 1.
        For ii As Integer = liFrom + 1 To DataGridView1.RowCount

            ' liFrom is incremented before the row is drawn, so a page break after this row makes
            ' the next page start at the following row.
            liFrom = liFrom + 1

            'lijntje
            liHoffset = liHoffset + 15

            lsTekst = DataGridView1.Rows(ii - 1).Cells(0).Value
            e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 0, liHoffset)

            lsTekst = DataGridView1.Rows(ii - 1).Cells(1).Value
            e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 250, liHoffset)

            lsTekst = DataGridView1.Rows(ii - 1).Cells(2).Value
            e.Graphics.DrawString(lsTekst, fontplain, Brushes.Black, 350, liHoffset)

            ' Only rows that have another row after them get a gray separator. The net step of 15
            ' here plus 15 in the next pass spaces rows 30 units apart (115, 145, 175...).
            If ii < DataGridView1.RowCount Then
                liHoffset = liHoffset + 15
                liHoffset = liHoffset + (15 / 2)
                pen = Pens.Gray
                e.Graphics.DrawLine(pen, 0, CInt(liHoffset), pageWidth, CInt(liHoffset))
                liHoffset = liHoffset - (15 / 2)
            End If

            ' The check runs after each drawn row. Once the row position passes 100 units above
            ' the printable bottom, the page number goes 50 units above that bottom and another
            ' PrintPage event is requested.
            If liHoffset > e.PageSettings.PrintableArea.Bottom - 100 Then
                e.Graphics.DrawString(pagestr, fontplain, Brushes.Black, e.PageSettings.PrintableArea.Width / 2, e.PageSettings.PrintableArea.Bottom - 50)
                e.HasMorePages = True
                fontplain.Dispose()
                Exit Sub
            End If

        Next

        'lijn
        liHoffset = liHoffset + 15
        ' The closing black rule lies 22.5 units below the last row, which drew no separator.
        liHoffset = liHoffset + (15 / 2)
        pen = Pens.Black
        e.Graphics.DrawLine(pen, 0, CInt(liHoffset), pageWidth, CInt(liHoffset))

        e.Graphics.DrawString(pagestr, fontplain, Brushes.Black, e.PageSettings.PrintableArea.Width / 2, e.PageSettings.PrintableArea.Bottom - 50)
        fontplain.Dispose()

    End Sub

    Sub VulOverzicht()

        Dim ilProject As String
        Dim imrow As Integer = 0

        'columnheaders
        DataGridView1.ColumnCount = 3
        DataGridView1.Columns(0).HeaderText = TEKST(1849)
        DataGridView1.Columns(1).HeaderText = TEKST(1850)
        DataGridView1.Columns(2).HeaderText = TEKST(1851)
        ' Widths are 25%, 10% and 65% of the grid width less 8. For a 608-wide grid that gives
        ' 150, 60 and 390.
        DataGridView1.Columns(0).Width = (DataGridView1.Width - 8) * 0.25
        DataGridView1.Columns(1).Width = (DataGridView1.Width - 8) * 0.1
        DataGridView1.Columns(2).Width = (DataGridView1.Width - 8) * 0.65

        'lettertype
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(DataGridView1.ColumnHeadersDefaultCellStyle.Font, Drawing.FontStyle.Bold)

        Dim ini As New iniFile(gsDirConfig & "VersionPocketLRS.ini")

        For ii As Integer = 1 To frmHoofdmenu.TabControl1.TabCount

            ilProject = frmHoofdmenu.TabControl1.TabPages(ii - 1).Text

            ' Tabs whose text starts with any of the three TEKST prefixes are skipped. imrow
            ' counts only kept tabs, so grid rows stay contiguous.
            If Not ilProject.StartsWith(TEKST(200)) And _
                Not ilProject.StartsWith(TEKST(201)) And _
                Not ilProject.StartsWith(TEKST(202)) Then

                imrow = imrow + 1

                ' The tab text is used as the ini section name. Version and Date are read from
                ' that section.
                Dim lVersion As String = ini.GetString(ilProject, "Version", "")
                Dim lDate As String = ini.GetString(ilProject, "Date", "")

                ' The grid grows by one row before the new row is filled at index imrow - 1.
                DataGridView1.RowCount = DataGridView1.RowCount + 1

                DataGridView1.Rows(imrow - 1).Cells("Naam").Value = ilProject
                DataGridView1.Rows(imrow - 1).Cells("Versie").Value = lVersion
                DataGridView1.Rows(imrow - 1).Cells("Communicatie").Value = lDate

            End If

        Next

        ini = Nothing

    End Sub

End Class
