' Builds a PDF report on disk with iTextSharp, one A4 document per instance. OpenPdf must be
' called first: it attaches a writer to the file, adds a page-numbered footer and writes a
' three-column heading row from the report template. Any mix of the Add methods then appends
' paragraphs, images and tables in call order, and ClosePdf finishes the document and sets the
' file's rights. All of these methods share the one document field, so content can only be added
' between OpenPdf and ClosePdf.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports CRF1
Imports System.Security.AccessControl
Imports Utilities

Public Class PdfWriter
    ''' <summary>
    ''' The single iTextSharp document that every Add method writes into; it is created in the
    ''' constructor but can only take content after OpenPdf opens it.
    ''' </summary>
    Private document As iTextSharp.text.Document
    ''' <summary>
    ''' Three-column heading table built by OpenPdf; the later Add methods do not touch it.
    ''' </summary>
    Private datatable As PdfPTable
    ''' <summary>
    ''' Set in OpenPdf; the document writes to the output file through it until ClosePdf closes the
    ''' document.
    ''' </summary>
    Private _pdfWriter As iTextSharp.text.pdf.PdfWriter
    Dim memStream As IO.MemoryStream

    Sub New()
        'create document template
        document = New iTextSharp.text.Document(iTextSharp.text.PageSize.A4)
        ' page size is A4
        memStream = New IO.MemoryStream()
    End Sub

    ''' <summary>
    ''' Fills one full row of the three-column heading table: the left template area, the report
    ''' name in bold 18pt Times, and the right template area. Exactly three cells are added whatever
    ''' the template holds, so the row is always complete.
    ''' </summary>
    Private Sub AddTop(ByRef aTable As PdfPTable, ByRef _report As aReportTemplate, ReportName As String)
        ' Setting Index picks the template area that the following IsImageValid, IsTextValid and
        ' DisplayText reads refer to, so it must come before them.
        _report.Area.Index = AreaInfo.Psn.FIRST

        If _report.Area.IsImageValid = True Then
            Dim _img As iTextSharp.text.Image
            ' The image path joins the configured template directory and the configured area's
            ' sPosition by plain concatenation, which adds no separator, so TemplateDir must end
            ' with its own.
            _img = iTextSharp.text.Image.GetInstance(Config.Instance.Application.Report.TemplateDir + Config.Instance.Application.ReportTemplate.Area.sPosition)
            aTable.AddCell(_img)
        Else
            If (_report.Area.IsTextValid) Then
                Dim phrase = New Paragraph(_report.Area.DisplayText, FontFactory.GetFont("Times", 12, BaseColor.Black))
                aTable.AddCell(phrase)
            Else
                ' An empty cell keeps the count at three when the area has neither image nor text,
                ' so the report name stays in the middle column.
                aTable.AddCell(String.Empty)
            End If
        End If

        Dim phrasename As Phrase = New Paragraph(ReportName, FontFactory.GetFont("Times", 18, iTextSharp.text.Font.BOLD, BaseColor.Black))
        aTable.AddCell(phrasename)

        ' Switches to the second area for the right-hand cell; the same three-way choice follows.
        _report.Area.Index = AreaInfo.Psn.SECOND

        If _report.Area.IsImageValid = True Then
            Dim _img As iTextSharp.text.Image
            _img = iTextSharp.text.Image.GetInstance(Config.Instance.Application.Report.TemplateDir + Config.Instance.Application.ReportTemplate.Area.sPosition)
            aTable.AddCell(_img)
        Else
            If (_report.Area.IsTextValid) Then
                Dim phrase = New Paragraph(_report.Area.DisplayText, FontFactory.GetFont("Times", 12, BaseColor.Black))
                aTable.AddCell(phrase)
            Else
                aTable.AddCell(String.Empty)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Widths 20/60/20 are relative, so across the full text width the name column gets 60% and
    ''' each side area 20%. These default-cell settings apply only to content passed to AddCell as
    ''' text, phrases or images, as AddTop does, and not to PdfPCell objects.
    ''' </summary>
    Private Function CreateTable() As iTextSharp.text.pdf.PdfPTable
        Dim currentTable As iTextSharp.text.pdf.PdfPTable = New iTextSharp.text.pdf.PdfPTable(3)

        Dim columnWidths As Single() = {20, 60, 20}
        currentTable.SetWidths(columnWidths)
        currentTable.WidthPercentage = 100
        currentTable.DefaultCell.BorderWidth = 0
        currentTable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX
        currentTable.DefaultCell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
        currentTable.DefaultCell.UseBorderPadding = False

        Return currentTable
    End Function

    ''' <summary>
    ''' Builds a borderless centred cell covering span columns; for example, span 3 covers a whole
    ''' row of the heading table.
    ''' </summary>
    Private Function CreateCell(span As Integer) As iTextSharp.text.pdf.PdfPCell
        Dim currentCell As iTextSharp.text.pdf.PdfPCell = New iTextSharp.text.pdf.PdfPCell

        currentCell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
        currentCell.VerticalAlignment = iTextSharp.text.Element.ALIGN_MIDDLE
        currentCell.Border = iTextSharp.text.Rectangle.BOX
        currentCell.BorderWidth = 0
        currentCell.PaddingBottom = 10
        currentCell.EnableBorderSide(iTextSharp.text.Rectangle.BOX)
        currentCell.Colspan = span
        Return currentCell
    End Function

    ''' <summary>
    ''' Header cell for AddTable with a 1pt box border and 12pt Times text. The content goes in
    ''' through AddElement, so the paragraph's own alignment governs instead of the cell's settings.
    ''' </summary>
    Private Function TableCell(_text As String) As iTextSharp.text.pdf.PdfPCell
        Dim currentCell As iTextSharp.text.pdf.PdfPCell = New iTextSharp.text.pdf.PdfPCell

        currentCell.HorizontalAlignment = iTextSharp.text.Element.ALIGN_CENTER
        currentCell.VerticalAlignment = iTextSharp.text.Element.ALIGN_MIDDLE
        currentCell.Border = iTextSharp.text.Rectangle.BOX
        currentCell.BorderWidth = 1
        currentCell.AddElement(New Paragraph(_text, FontFactory.GetFont("Times", 12)))
        Return currentCell
    End Function

    ''' <summary>
    ''' Any existing file is deleted first, and FileMode.Create truncates it as well. A failure to
    ''' delete is ignored; a failure to open the file or to write the header reaches the caller.
    ''' </summary>
    Public Sub OpenPdf(ByRef _fileName As String, ByRef _report As aReportTemplate, ReportName As String)

        '2. __ open the file using the _pdfWriter and the FileStream
        Try
            If IO.File.Exists(_fileName) Then
                IO.File.Delete(_fileName)
            End If
        Catch ex As Exception
        End Try


        Try
            '  __ assign the pages footer and header
            Try
                ' GetInstance must come before document.Open so that the document writes to this
                ' file stream.
                _pdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(document, New IO.FileStream(_fileName, IO.FileMode.Create))
                ' True makes iTextSharp append the page number, so each footer reads, for example,
                ' "Page 3". The footer is set before Open so it applies from the first page.
                Dim footer As New HeaderFooter(New Phrase("Page "), True)

                footer.Border = iTextSharp.text.Rectangle.NO_BORDER
                footer.Alignment = Element.ALIGN_CENTER
                document.Footer = footer

                document.Open()

                datatable = CreateTable()
                ' SplitRows True with SplitLate False lets a tall heading row break at the bottom
                ' of the current page instead of first moving to the next page.
                datatable.SplitRows = True
                datatable.SplitLate = False
                ' With no default border, the images, text and empty strings that AddTop adds
                ' through the default cell show no frame.
                datatable.DefaultCell.BorderWidth = 0
                datatable.DefaultCell.Border = iTextSharp.text.Rectangle.NO_BORDER

                'Add Top
                AddTop(datatable, _report, ReportName)

                ' The heading table becomes the first content on page one, and later Add calls
                ' follow it.
                document.Add(datatable)

            Catch ex As Exception
                ' Throw with no argument rethrows with the original stack, so failures while
                ' opening or writing the heading reach the caller unchanged.
                Throw
            End Try
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Centred bold 18pt Times line, in the same style as the report name in the heading.
    ''' </summary>
    Public Sub AddHeaderText(_text As String)
        Dim headerText As Paragraph = New Paragraph(_text, FontFactory.GetFont("Times", 18, iTextSharp.text.Font.BOLD, BaseColor.Black))
        headerText.Alignment = Element.ALIGN_CENTER
        document.Add(headerText)
    End Sub

    Public Sub AddText(_text As String, ByVal borderWidth As Single)
        ' Appends a plain 12pt Times paragraph with the default left alignment.
        Dim prgpara As Paragraph = New Paragraph(_text, FontFactory.GetFont("Times", 12))

        document.Add(prgpara)
    End Sub

    ''' <summary>
    ''' Maps a System.Drawing font, colour and alignment to iTextSharp. Family, RGB colour (alpha
    ''' dropped) and size carry over, and of the styles only Bold is set.
    ''' </summary>
    Public Sub AddText(_text As String, font As System.Drawing.Font, colour As System.Drawing.Color, align As System.Drawing.ContentAlignment, ByVal borderWidth As Single)
        Dim _font As New iTextSharp.text.Font
        _font.SetFamily(font.FontFamily.Name)
        _font.SetColor(colour.R, colour.G, colour.B)
        _font.Size = font.Size
        If font.Bold Then _font.SetStyle(iTextSharp.text.Font.BOLD)

        Dim _para As New Paragraph(_text, _font)

        ' Only the horizontal part of ContentAlignment is used, because a paragraph has no
        ' vertical placement; for example, TopRight and BottomRight both give ALIGN_RIGHT.
        Select Case align
            Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                _para.Alignment = Element.ALIGN_LEFT
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                _para.Alignment = Element.ALIGN_CENTER
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                _para.Alignment = Element.ALIGN_RIGHT
        End Select
        document.Add(_para)
    End Sub

    Public Sub AddSpace()
        ' A single-space paragraph adds one blank line.
        Dim prgpara As Paragraph = New Paragraph(" ")
        document.Add(prgpara)
    End Sub

    ''' <summary>
    ''' Places a bitmap in a one-cell bordered table as wide as the text area. SplitRows False keeps
    ''' the image row from being split across pages.
    ''' </summary>
    Public Sub AddImage(bitmap As Bitmap, ByVal borderWidth As Single)
        Dim nestedTable As New PdfPTable(1)
        nestedTable.WidthPercentage = 100
        nestedTable.DefaultCell.HorizontalAlignment = Element.ALIGN_CENTER
        nestedTable.SplitRows = False
        nestedTable.SplitLate = False
        nestedTable.DefaultCell.BorderWidth = 1
        nestedTable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX

        Dim nested As iTextSharp.text.Image
        Dim bmpStream As New IO.MemoryStream()
        ' The bitmap is encoded as BMP into memory so iTextSharp can read it from bytes without a
        ' temporary file.
        bitmap.Save(bmpStream, System.Drawing.Imaging.ImageFormat.Bmp)
        nested = iTextSharp.text.Image.GetInstance(bmpStream.ToArray())

        ' Scales the image up or down to fit within the full page size while keeping its aspect
        ' ratio.
        nested.ScaleToFit(document.PageSize.Width, document.PageSize.Height)

        nestedTable.AddCell(nested)
        nestedTable.CompleteRow()
        document.Add(nestedTable)
    End Sub

    ''' <summary>
    ''' Adds the file's image stretched to exactly width by height points, ignoring its aspect
    ''' ratio. If the file does not exist, nothing is added and no error is raised.
    ''' </summary>
    Public Sub AddImage(ByVal _fileName As String, width As Integer, height As Integer)
        If IO.File.Exists(_fileName) Then
            Dim nestedTable As New PdfPTable(1)
            nestedTable.WidthPercentage = 100
            nestedTable.DefaultCell.HorizontalAlignment = Element.ALIGN_CENTER
            nestedTable.SplitRows = False
            nestedTable.SplitLate = False
            nestedTable.DefaultCell.BorderWidth = 1
            nestedTable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX

            Dim nested As iTextSharp.text.Image
            nested = iTextSharp.text.Image.GetInstance(_fileName)

            nested.ScaleAbsolute(width, height)
            nestedTable.AddCell(nested)
            nestedTable.CompleteRow()

            document.Add(nestedTable)
        End If
    End Sub

    ''' <summary>
    ''' Renders a DataTable as a bordered grid: one header row of column names, then one row per
    ''' DataRow. headerwidths needs one entry per column and is relative; for example, {1, 2, 1}
    ''' gives 25%, 50% and 25%.
    ''' </summary>
    Public Sub AddTable(_data As Data.DataTable, headerwidths As Integer())
        Dim nestedTable As PdfPTable

        'The Columns count 
        nestedTable = New PdfPTable(_data.Columns.Count)
        nestedTable.WidthPercentage = 100
        nestedTable.SetWidths(headerwidths)
        nestedTable.DefaultCell.HorizontalAlignment = Element.ALIGN_CENTER
        nestedTable.DefaultCell.VerticalAlignment = Element.ALIGN_TOP
        ' Rows may break across pages and start on the current page, so long tables flow on.
        nestedTable.SplitRows = True
        nestedTable.SplitLate = False
        nestedTable.DefaultCell.BorderWidth = 1
        nestedTable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX
        'table header
        Dim column As Data.DataColumn
        For Each column In _data.Columns
            nestedTable.AddCell(TableCell(column.ColumnName))
        Next
        'table data
        Dim row As Data.DataRow
        For Each row In _data.Rows
            Dim i As Integer
            For i = 0 To _data.Columns.Count - 1
                ' Each value is shown through ToString, so a DBNull value appears as an empty
                ' string.
                Dim prgpara As Paragraph = New Paragraph(row(i).ToString, FontFactory.GetFont("Times", 12))
                prgpara.Alignment = Element.ALIGN_CENTER
                Dim tableCell As PdfPCell = New PdfPCell

                tableCell.AddElement(prgpara)
                tableCell.BorderWidth = 1
                tableCell.Border = iTextSharp.text.Rectangle.BOX
                ' The paragraph's centre alignment above governs here, because content added with
                ' AddElement overrides the cell's own alignment.
                tableCell.HorizontalAlignment = Element.ALIGN_RIGHT
                nestedTable.AddCell(tableCell)
            Next
            ' CompleteRow pads an unfinished row with default cells; each pass of the inner loop
            ' already adds one cell per column.
            nestedTable.CompleteRow()
        Next
        document.Add(nestedTable)
    End Sub

    ''' <summary>
    ''' Renders a DataGridView with its header texts and cell values, using each column's pixel
    ''' width as its relative width; for example, widths of 100 and 300 give 25% and 75%.
    ''' </summary>
    Public Sub AddTable(_data As DataGridView)
        Dim nestedTable As PdfPTable

        'The Columns count 
        nestedTable = New PdfPTable(_data.Columns.Count)
        nestedTable.WidthPercentage = 100

        nestedTable.DefaultCell.HorizontalAlignment = Element.ALIGN_CENTER
        nestedTable.DefaultCell.VerticalAlignment = Element.ALIGN_TOP
        nestedTable.SplitRows = True
        nestedTable.SplitLate = False
        nestedTable.DefaultCell.BorderWidth = 1
        nestedTable.DefaultCell.Border = iTextSharp.text.Rectangle.BOX

        ' One width per grid column, hidden columns included, to match the Columns.Count columns
        ' of the table.
        Dim width(_data.Columns.Count - 1) As Integer

        For i As Integer = 0 To _data.Columns.Count - 1
            width(i) = _data.Columns(i).Width
        Next

        ' apply the width to each column
        nestedTable.SetWidths(width)

        'table header
        Dim column As System.Windows.Forms.DataGridViewColumn
        For Each column In _data.Columns
            nestedTable.AddCell(TableCell(column.HeaderText))
        Next
        'table data
        Dim row As System.Windows.Forms.DataGridViewRow
        ' Rows includes the grid's new-row placeholder when users may add rows; its empty cells
        ' come out as blank paragraphs.
        For Each row In _data.Rows
            Dim i As Integer
            For i = 0 To _data.Columns.Count - 1
                Dim tableCell As PdfPCell = New PdfPCell

                tableCell.BorderWidth = 1

                tableCell.Border = iTextSharp.text.Rectangle.BOX

                ' A cell with no value still gets an empty paragraph, so every row keeps one cell
                ' per column.
                If row.Cells(i).Value Is Nothing Then
                    tableCell.AddElement(New Paragraph(""))
                Else
                    tableCell.AddElement(New Paragraph(row.Cells(i).Value.ToString, FontFactory.GetFont("Times", 12)))
                End If


                nestedTable.AddCell(tableCell)
            Next
            nestedTable.CompleteRow()
        Next
        document.Add(nestedTable)
    End Sub

    ''' <summary>
    ''' Lays out key/value pairs as borderless cells in dictionary enumeration order. The column
    ''' count is headerwidths.Length, so with two widths each pair fills one row, and with four
    ''' widths two pairs share a row.
    ''' </summary>
    Public Sub AddDictionary(data1 As Dictionary(Of String, String), ByVal headerwidths As Integer())
        Dim nestedTable As PdfPTable

        'The Columns count 
        nestedTable = New PdfPTable(headerwidths.Length)
        nestedTable.WidthPercentage = 100
        nestedTable.SetWidths(headerwidths)
        nestedTable.DefaultCell.HorizontalAlignment = Element.ALIGN_LEFT
        nestedTable.SplitRows = True
        nestedTable.SplitLate = False
        nestedTable.DefaultCell.BorderWidth = 1
        ' These default-cell settings do not reach the PdfPCell objects added below, which set
        ' NO_BORDER themselves, so no lines are drawn.
        nestedTable.DefaultCell.Border = iTextSharp.text.Rectangle.TOP_BORDER

        For Each _item In data1
            Dim tableCell As PdfPCell = New PdfPCell
            With tableCell
                .BorderWidth = 0
                .Border = iTextSharp.text.Rectangle.NO_BORDER
                .AddElement(New Paragraph(_item.Key, FontFactory.GetFont("Times", 12)))
            End With
            nestedTable.AddCell(tableCell)

            Dim tableCell2 As PdfPCell = New PdfPCell
            With tableCell2
                .BorderWidth = 0
                .Border = iTextSharp.text.Rectangle.NO_BORDER
                .AddElement(New Paragraph(_item.Value, FontFactory.GetFont("Times", 12)))
            End With
            nestedTable.AddCell(tableCell2)
        Next
        document.Add(nestedTable)
    End Sub

    ''' <summary>
    ''' Same layout with a fixed 20/80 split: the key goes in the narrow left column and the value
    ''' in the wide right one, one row per entry.
    ''' </summary>
    Public Sub AddDictionary(data As Dictionary(Of String, String))
        Dim nestedTable As PdfPTable
        Dim headerwidths As Integer() = {20, 80}
        'The Columns count 
        nestedTable = New PdfPTable(2)
        nestedTable.WidthPercentage = 100
        nestedTable.SetWidths(headerwidths)
        nestedTable.DefaultCell.HorizontalAlignment = Element.ALIGN_LEFT
        nestedTable.SplitRows = True
        nestedTable.SplitLate = False
        nestedTable.DefaultCell.BorderWidth = 1
        nestedTable.DefaultCell.Border = iTextSharp.text.Rectangle.TOP_BORDER

        For Each _item In data
            Dim tableCell As PdfPCell = New PdfPCell
            With tableCell
                .BorderWidth = 0
                .Border = iTextSharp.text.Rectangle.NO_BORDER
                .AddElement(New Paragraph(_item.Key, FontFactory.GetFont("Times", 12)))
            End With
            nestedTable.AddCell(tableCell)

            Dim tableCell2 As PdfPCell = New PdfPCell
            With tableCell2
                .BorderWidth = 0
                .Border = iTextSharp.text.Rectangle.NO_BORDER
                .AddElement(New Paragraph(_item.Value, FontFactory.GetFont("Times", 12)))
            End With
            nestedTable.AddCell(tableCell2)
        Next
        document.Add(nestedTable)
    End Sub

    ''' <summary>
    ''' Closing the document writes the remaining content and closes the writer's file stream, so
    ''' this must come after every Add call.
    ''' </summary>
    Public Sub ClosePdf(ByRef _fileName As String)

        Try
            '4. __ close the document
            document.Close()

            ' Requests a FullControl Allow rule on the finished file through
            ' FileControl.AddFileSecurity. Any exception from closing or from this call is caught
            ' and dropped, so the caller receives no error.
            FileControl.AddFileSecurity(_fileName, FileSystemRights.FullControl, AccessControlType.Allow)

        Catch ex As Exception
        Finally
        End Try

    End Sub


End Class
