Imports System.Drawing.Printing

''' <summary>
''' Prints the windows ticked on prntfrm: each grid under its window caption with its column
''' headers, then the annotation. Columns that do not fit the page width go into further bands,
''' each repeating the first column (the row names); rows that do not fit go on the next page.
''' The page header holds the title and, per the print options, the filename; the footer the
''' date, time and page number.
''' </summary>
Public Class DataGridViewPrinter
    Public Shared WithEvents DocToPrint As New PrintDocument
    Private Shared grids As New List(Of DataGridView)
    Private Shared printAnnotation, inColor As Boolean
    Private Shared gridIdx, colStart, rowIdx, pageNum, annotationPos As Integer
    Private Shared pageFont As New Font("Arial", 9)

    ''' <summary>
    ''' "Problem/Data" prints whichever of the data window and the main results window is showing.
    ''' Without preview or quick, the print dialog is shown first.
    ''' </summary>
    Public Shared Sub StartPrint(ByVal landscape As Boolean, ByVal preview As Boolean, ByVal quick As Boolean)
        grids.Clear()
        With prntfrm
            If .print_info1.Visible And .print_info1.Checked Then
                If dataform.Visible Then grids.Add(dataform.Problem)
                If output1.Visible Then grids.Add(output1.Problem)
            End If
            Dim boxes() As CheckBox = {.print_info2, .print_info3, .print_info4, .print_info5, .print_info6}
            Dim windows() As outputWindow = {output2, output3, output4, output5, output6}
            For i As Integer = 0 To 4
                If boxes(i).Visible And boxes(i).Checked Then grids.Add(windows(i).Problem)
            Next
            printAnnotation = .print_info0.Visible And .print_info0.Checked
            ' Regular margins are half an inch left and right, wide ones an inch.
            Dim side As Integer = IIf(.PrintMarginRegular.Checked, 50, 100)
            DocToPrint.DefaultPageSettings.Margins = New Margins(side, side, 100, 100)
            inColor = .printColor.Checked
            DocToPrint.DefaultPageSettings.Color = inColor
        End With
        DocToPrint.DefaultPageSettings.Landscape = landscape
        DocToPrint.DocumentName = yptitle
        If preview Then
            Dim previewDialog As New EnhancedPrintPreviewDialog
            previewDialog.Width = 900
            previewDialog.Height = 700
            previewDialog.Document = DocToPrint
            Dim controller As PrintController = DocToPrint.PrintController
            previewDialog.ShowDialog()
            ' Mono's preview leaves its own controller on the document, which later prints would use.
            DocToPrint.PrintController = controller
        ElseIf quick Then
            DocToPrint.Print()
        Else
            Dim printDialog As New PrintDialog
            printDialog.Document = DocToPrint
            If printDialog.ShowDialog() = DialogResult.OK Then DocToPrint.Print()
        End If
    End Sub

    Private Shared Sub DocToPrint_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles DocToPrint.BeginPrint
        gridIdx = 0
        colStart = 1
        rowIdx = 0
        pageNum = 0
        annotationPos = 0
    End Sub

    ''' <summary>
    ''' Mono's printer graphics draw no text in a layout rectangle and put other text in points,
    ''' where lines and images go in hundredths of an inch, so the page is drawn on a bitmap of
    ''' twice the detail, which lands on the printer's page as on the preview's.
    ''' </summary>
    Private Shared Sub DocToPrint_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles DocToPrint.PrintPage
        Dim page As New Bitmap(e.PageBounds.Width * 2, e.PageBounds.Height * 2)
        Dim gr As Graphics = Graphics.FromImage(page)
        gr.ScaleTransform(2, 2)
        drawPage(gr, e)
        e.Graphics.DrawImage(page, e.PageBounds)
    End Sub

    ''' <summary>
    ''' Grid sizes are in screen pixels and are drawn as hundredths of an inch, nearly the same
    ''' size on paper. A block (caption, column headers and a first row) that does not fit in what
    ''' is left of the page starts on the next one; a page always takes at least one row.
    ''' </summary>
    Private Shared Sub drawPage(ByVal gr As Graphics, ByVal e As PrintPageEventArgs)
        Dim area As Rectangle = e.MarginBounds
        Dim rightAlign As New StringFormat With {.Alignment = StringAlignment.Far}
        pageNum += 1
        Dim headY As Single = area.Top - 2 * pageFont.Height
        Dim footY As Single = area.Bottom + pageFont.Height
        gr.DrawString(yptitle, pageFont, Brushes.Black, area.Left, headY)
        If prt_head(7) Then gr.DrawString(fName, pageFont, Brushes.Black, area.Right, headY, rightAlign)
        Dim foot As String = ""
        If prt_head(4) Then foot = Today.ToShortDateString & "  "
        If prt_head(5) Then foot &= TimeOfDay.ToShortTimeString
        gr.DrawString(foot, pageFont, Brushes.Black, area.Left, footY)
        If prt_head(6) Then gr.DrawString("Page " & pageNum, pageFont, Brushes.Black, area.Right, footY, rightAlign)

        Dim y As Integer = area.Top
        Do While gridIdx < grids.Count
            Dim g As DataGridView = grids(gridIdx)
            Dim cols As List(Of DataGridViewColumn) = g.Columns.Cast(Of DataGridViewColumn).Where(Function(col) col.Visible).ToList
            ' The band is the first column and, from colStart, as many columns as fit (at least one).
            Dim band As New List(Of DataGridViewColumn) From {cols(0)}
            Dim width As Integer = cols(0).Width
            Dim c As Integer = colStart
            Do While c < cols.Count AndAlso (c = colStart OrElse width + cols(c).Width <= area.Width)
                width += cols(c).Width
                band.Add(cols(c))
                c += 1
            Loop
            Dim titleFont As New Font(g.Font, FontStyle.Bold)
            ' A header of two lines, as transportation's cost under "Optimal cost =", is as high as
            ' its text.
            Dim headerHeight As Integer = IIf(g.ColumnHeadersVisible, Math.Max(g.ColumnHeadersHeight, band.Max(Function(col) gr.MeasureString(col.HeaderText, col.HeaderCell.InheritedStyle.Font).Height)), 0)
            Dim firstRowHeight As Integer = IIf(rowIdx < g.RowCount, g.Rows(rowIdx).Height, 0)
            If y > area.Top And y + titleFont.Height + headerHeight + firstRowHeight > area.Bottom Then
                e.HasMorePages = True
                Exit Sub
            End If
            gr.DrawString(g.FindForm.Text, titleFont, Brushes.Black, area.Left, y)
            y += titleFont.Height * 1.5
            If g.ColumnHeadersVisible Then
                drawRow(gr, band, Nothing, area.Left, y, headerHeight)
                y += headerHeight
            End If
            Dim rowsDrawn As Integer = 0
            Do While rowIdx < g.RowCount
                Dim row As DataGridViewRow = g.Rows(rowIdx)
                If row.Visible Then
                    If rowsDrawn > 0 And y + row.Height > area.Bottom Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    drawRow(gr, band, row, area.Left, y, row.Height)
                    y += row.Height
                    rowsDrawn += 1
                End If
                rowIdx += 1
            Loop
            rowIdx = 0
            colStart = c
            If colStart >= cols.Count Then
                gridIdx += 1
                colStart = 1
            End If
            y += titleFont.Height
        Loop

        If printAnnotation Then
            Dim rest As String = Mid(annotation, annotationPos + 1)
            Dim box As New RectangleF(area.Left, y, area.Width, area.Bottom - y)
            Dim wholeLines As New StringFormat(StringFormatFlags.LineLimit)
            Dim charsFitted, linesFitted As Integer
            gr.MeasureString(rest, pageFont, box.Size, wholeLines, charsFitted, linesFitted)
            gr.DrawString(rest, pageFont, Brushes.Black, box, wholeLines)
            annotationPos += charsFitted
            If annotationPos < Len(annotation) Then
                e.HasMorePages = True
                Exit Sub
            End If
        End If
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws one row of the band, or the column headers when row is Nothing, in the grid's own
    ''' fonts and alignment; in color with the cells' colors, otherwise black on white.
    ''' </summary>
    Private Shared Sub drawRow(ByVal gr As Graphics, ByVal band As List(Of DataGridViewColumn), ByVal row As DataGridViewRow, ByVal x As Integer, ByVal y As Integer, ByVal height As Integer)
        For Each col As DataGridViewColumn In band
            Dim style As DataGridViewCellStyle
            Dim text As String
            If row Is Nothing Then
                style = col.HeaderCell.InheritedStyle
                text = col.HeaderText
            Else
                style = row.Cells(col.Index).InheritedStyle
                text = Convert.ToString(row.Cells(col.Index).FormattedValue)
            End If
            Dim cell As New Rectangle(x, y, col.Width, height)
            Dim textBrush As Brush = Brushes.Black
            If inColor Then
                Using back As New SolidBrush(style.BackColor)
                    gr.FillRectangle(back, cell)
                End Using
                textBrush = New SolidBrush(style.ForeColor)
            End If
            Dim format As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
            If style.Alignment.ToString.EndsWith("Right") Then format.Alignment = StringAlignment.Far
            If style.Alignment.ToString.EndsWith("Center") Then format.Alignment = StringAlignment.Center
            gr.DrawString(text, style.Font, textBrush, cell, format)
            gr.DrawRectangle(Pens.Gray, cell)
            x += col.Width
        Next
    End Sub
End Class
