Imports ClosedXML.Excel
Imports System.IO


''' <summary>
''' Module-level exports. Each export asks for a save path first, returns quietly if the dialog is
''' cancelled and reports problems with a message box.
''' </summary>
Module OfficeConnection

    ''' <summary>
    ''' Writes one slide per captured image, in the order grid1, grid2, chart, panel. Images are
    ''' saved to temp PNGs and always deleted in the Finally, whether or not the export succeeds.
    ''' </summary>
    Public Sub ExportToPowerPoint(PPFileName As String,
                                  Optional grid1 As DataGridView = Nothing,
                                  Optional grid2 As DataGridView = Nothing,
                                  Optional chart As DataVisualization.Charting.Chart = Nothing,
                                  Optional panel As Control = Nothing)

        Dim sfd As New SaveFileDialog()
        sfd.Filter = "PowerPoint Presentation (*.pptx)|*.pptx"
        sfd.Title = "Export to PowerPoint"
        sfd.FileName = PPFileName & ".pptx"

        Dim save_as As String
        Using sfd
            If sfd.ShowDialog() <> DialogResult.OK Then Return
            save_as = sfd.FileName
        End Using

        ' Collect images to insert (one slide per image)
        Dim images As New List(Of String)()
        ' All images are captured before PowerPoint is started, so a rendering failure ends the
        ' export without an Office process being launched.
        Try
            If grid1 IsNot Nothing Then images.Add(CaptureGridAsPng(grid1, "grid1"))
            If grid2 IsNot Nothing Then images.Add(CaptureGridAsPng(grid2, "grid2"))
            If chart IsNot Nothing Then
                Dim chartPath = Path.Combine(Path.GetTempPath(), $"{Guid.NewGuid()}_chart.png")
                chart.SaveImage(chartPath, DataVisualization.Charting.ChartImageFormat.Png)
                images.Add(chartPath)
            End If
            If panel IsNot Nothing Then images.Add(CaptureControlAsPng(panel, "panel"))
        Catch ex As Exception
            MessageBox.Show("Failed to capture images: " & ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CleanupTempFiles(images)
            Return
        End Try

        ' Reached only when every optional argument was Nothing.
        If images.Count = 0 Then
            MessageBox.Show("Nothing to export.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Create the PowerPoint application (late binding so no reference is required)
        Dim ppt As Object = Nothing
        Try
            ppt = CreateObject("PowerPoint.Application")
        Catch
        End Try
        ' CreateObject throws when no class is registered under the ProgID. The temp files
        ' captured above are removed here because the main Finally is not reached from this point.
        If ppt Is Nothing Then
            MessageBox.Show("Microsoft PowerPoint is not installed on this machine.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            CleanupTempFiles(images)
            Return
        End If

        Dim presentation As Object = Nothing

        Try
            ppt.Visible = True

            ' Create a new presentation
            presentation = ppt.Presentations.Add()

            ' 12 is the PowerPoint blank slide layout, so the slide holds only the picture.
            Dim blankLayout As Integer = 12
            Dim linkToFile As Integer = 0
            Dim saveWithDocument As Integer = -1

            ' Determine slide size
            Dim slideW As Single = CSng(presentation.PageSetup.SlideWidth)
            Dim slideH As Single = CSng(presentation.PageSetup.SlideHeight)

            ' Add a blank slide (layout 12) for each image
            For Each imgPath In images
                ' Slides.Count + 1 appends each slide after the existing ones, which keeps the
                ' image order.
                Dim slide = presentation.Slides.Add(presentation.Slides.Count + 1, blankLayout)

                ' Calculate scaling so the image fits with a margin and preserves aspect ratio
                Using bmp As New Bitmap(imgPath)
                    Dim pxW = bmp.Width, pxH = bmp.Height
                    Dim hRes = bmp.HorizontalResolution, vRes = bmp.VerticalResolution
                    ' Some images report no DPI. Falling back to 96 keeps the pixel-to-point
                    ' conversion from dividing by zero.
                    If hRes <= 0 Then hRes = 96
                    If vRes <= 0 Then vRes = 96
                    Dim imgWpt = pxW * 72.0F / hRes
                    Dim imgHpt = pxH * 72.0F / vRes

                    Dim margin As Single = 36 'Points (0.5 inch)
                    Dim usableW = Math.Max(1.0F, slideW - 2 * margin)
                    Dim usableH = Math.Max(1.0F, slideH - 2 * margin)
                    ' The scale is not capped at 1, so small images are enlarged to fill the
                    ' usable area. For example, on a 960x540 pt slide, a 1200x800 px image at 96
                    ' dpi is 900x600 pt. The usable area is 888x468, so scale = min(0.987, 0.78) =
                    ' 0.78, giving 702x468 placed at left 129, top 36.
                    Dim scale = Math.Min(usableW / imgWpt, usableH / imgHpt)
                    Dim w = imgWpt * scale
                    Dim h = imgHpt * scale
                    Dim left = (slideW - w) / 2.0F
                    Dim top = (slideH - h) / 2.0F

                    ' Insert the picture
                    slide.Shapes.AddPicture(imgPath, linkToFile, saveWithDocument, left, top, w, h)
                End Using
            Next

            ' Save the presentation to the user-selected path
            presentation.SaveAs(save_as)

            ' The two numeric arguments to AddPicture are LinkToFile = 0 (msoFalse) and
            ' SaveWithDocument = -1 (msoTrue). The picture is embedded rather than linked, which
            ' is what allows the temp PNGs to be deleted afterwards.
            MessageBox.Show("Exported to PowerPoint.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Export failed: " & ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            ' Errors here are swallowed, including when ppt was never created, so that
            ' CleanupTempFiles still runs.
            Try
                ppt.Visible = True
                ppt.Activate()
            Catch
            End Try
            CleanupTempFiles(images)
        End Try
    End Sub

    Public Sub ExportGridClosedXml(grid1 As DataGridView,
                                                    sheetName As String,
                                                    Optional grid2 As DataGridView = Nothing)
        If grid1 Is Nothing OrElse grid1.ColumnCount = 0 Then
            MessageBox.Show("No data to export.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim sfd As New SaveFileDialog()
        sfd.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        sfd.Title = "Save to Excel"
        sfd.FileName = $"{sheetName}.xlsx"

        Using sfd
            If sfd.ShowDialog() <> DialogResult.OK Then Exit Sub

            Try
                Using wb As New XLWorkbook()
                    Dim ws = wb.Worksheets.Add(If(String.IsNullOrWhiteSpace(sheetName), "Sheet1", sheetName))

                    ' Grid 1 at A1 - as an Excel TABLE
                    Dim dt1 = BuildDataTableFromGrid(grid1)

                    ' Table names must be unique within a workbook, which is why the second grid
                    ' uses "Table2".
                    ws.Cell(1, 1).InsertTable(dt1, "Table1", True) ' true = include headers

                    ' Grid 2 optionally to the right as its own TABLE
                    If grid2 IsNot Nothing AndAlso grid2.ColumnCount > 0 Then
                        Dim dt2 = BuildDataTableFromGrid(grid2)
                        ' For example, with 3 columns in dt1, Table2 starts at column 5 (E) and
                        ' column D stays empty.
                        Dim startCol2 As Integer = dt1.Columns.Count + 2 '"spacer" column
                        ws.Cell(1, startCol2).InsertTable(dt2, "Table2", True)
                    End If

                    ' Autofit & simple numeric formatting based on header/content
                    ws.Columns().AdjustToContents()
                    ' The header keywords tested here match those in BuildDataTableFromGrid, so
                    ' columns stored as Decimal receive the matching number format.
                    ApplyColumnFormats(ws, Nothing, 1) ' applies to columns in Table1 (and will also touch Table2 because it re-reads ColumnsUsed)

                    wb.SaveAs(sfd.FileName)
                End Using

                ' Open Excel
                OpenDocument(sfd.FileName)
            Catch ex As Exception
                MessageBox.Show("Export failed: " & ex.Message, "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ' Build a real DataTable from a DataGridView (header names as column names)
    Private Function BuildDataTableFromGrid(grid As DataGridView) As DataTable

        Dim dt As New DataTable()
        Dim colTypes As New List(Of Type)()

        ' Every grid column is included, hidden ones too, in grid.Columns order. The row loop
        ' below relies on that order when it writes dr(i) from Cells(i).
        For Each col As DataGridViewColumn In grid.Columns
            Dim ht = If(col.HeaderText, "").ToLowerInvariant()
            Dim t As Type = GetType(String)

            If ht.Contains("%") OrElse ht.Contains("margin") Then
                t = GetType(Decimal)
            ElseIf ht.Contains("$") OrElse ht.Contains("cost") OrElse ht.Contains("price") OrElse ht.Contains("revenue") OrElse ht.Contains("profit") Then
                t = GetType(Decimal)
            Else
                ' Sample the first N rows to infer numeric columns for headers like "Count", "Qty", etc.
                Dim numericHits As Integer = 0
                Dim nonEmptyHits As Integer = 0
                ' The loop bound is inclusive, so at most 31 rows are sampled, and sampling stops
                ' after 10 non-empty values. With no rows, maxSample is -1 and the column stays
                ' String.
                Dim maxSample As Integer = Math.Min(grid.Rows.Count - 1, 30)

                Dim dummy As Decimal
                For r As Integer = 0 To maxSample
                    If grid.Rows(r).IsNewRow Then Continue For
                    Dim raw = grid.Rows(r).Cells(col.Index).Value
                    If raw Is Nothing OrElse raw Is DBNull.Value Then Continue For
                    nonEmptyHits += 1
                    If TryCoerceToDecimal(raw, dummy) Then numericHits += 1
                    If nonEmptyHits >= 10 Then Exit For
                Next

                ' At least 60% of the sampled non-empty values must parse. For example, 10 values
                ' need 6 hits, 3 need 2 and 1 needs 1. A cell holding "" counts as non-empty but
                ' never as numeric.
                If nonEmptyHits > 0 AndAlso numericHits >= Math.Max(1, CInt(Math.Ceiling(nonEmptyHits * 0.6))) Then
                    t = GetType(Decimal)
                End If
            End If

            ' An empty header gets the DataTable default column name. Two columns with the same
            ' header text make Add throw, and the caller reports that as "Export failed". A Decimal
            ' column is added as Object, so a value that doesn't parse can still be kept as text.
            dt.Columns.Add(col.HeaderText, If(t Is GetType(Decimal), GetType(Object), t))
            colTypes.Add(t)
        Next

        For Each row As DataGridViewRow In grid.Rows
            If row.IsNewRow Then Continue For
            Dim dr = dt.NewRow()
            For i As Integer = 0 To grid.Columns.Count - 1

                Dim raw = row.Cells(i).Value
                ' Blank or whitespace-only cells become DBNull in both column types, so Excel sees
                ' an empty cell.
                If raw Is Nothing OrElse raw Is DBNull.Value OrElse raw.ToString().Trim() = "" Then
                    dr(i) = DBNull.Value
                    Continue For
                End If

                Dim targetType As Type = colTypes(i)
                If targetType Is GetType(Decimal) Then
                    Dim num As Decimal
                    If TryCoerceToDecimal(raw, num) Then
                        dr(i) = num
                    Else
                        ' fallback: keep as text if it can't parse
                        dr(i) = raw.ToString()
                    End If
                Else
                    dr(i) = raw.ToString()
                End If
            Next
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    Private Function BuildDataTableFromGridOld(grid As DataGridView) As DataTable
        Dim dt As New DataTable()

        ' Use visible columns only and order by DisplayIndex (reflects current column arrangement)
        Dim visCols = grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        If visCols.Count = 0 Then Return dt

        ' Infer numeric columns by scanning visible rows
        Dim isNumeric = New Boolean(visCols.Count - 1) {}
        For i = 0 To visCols.Count - 1
            isNumeric(i) = True
        Next

        For Each r As DataGridViewRow In grid.Rows
            If r.IsNewRow OrElse r.Visible = False Then Continue For
            For i = 0 To visCols.Count - 1
                Dim v = r.Cells(visCols(i).Name).Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                Dim d As Double
                If Not Double.TryParse(Convert.ToString(v), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then
                    isNumeric(i) = False
                End If
            Next
        Next

        ' Create columns
        For i = 0 To visCols.Count - 1
            Dim headerText = If(String.IsNullOrWhiteSpace(visCols(i).HeaderText), visCols(i).Name, visCols(i).HeaderText)
            dt.Columns.Add(headerText, If(isNumeric(i), GetType(Double), GetType(String)))
        Next

        ' Add rows from visible cells
        For Each r As DataGridViewRow In grid.Rows
            If r.IsNewRow OrElse r.Visible = False Then Continue For
            Dim dr = dt.NewRow()
            For i = 0 To visCols.Count - 1
                Dim v = r.Cells(visCols(i).Name).Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then
                    dr(i) = If(isNumeric(i), CType(DBNull.Value, Object), "")
                    Continue For
                End If

                If isNumeric(i) Then
                    Dim d As Double
                    If Double.TryParse(Convert.ToString(v), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then
                        dr(i) = d
                    Else
                        dr(i) = DBNull.Value
                    End If
                Else
                    dr(i) = v.ToString()
                End If
            Next
            dt.Rows.Add(dr)
        Next

        Return dt
    End Function

    Private Function TryCoerceToDecimal(raw As Object, ByRef result As Decimal) As Boolean
        result = 0D
        If raw Is Nothing OrElse raw Is DBNull.Value Then Return False

        ' Fast path: real numeric types
        If TypeOf raw Is Decimal OrElse TypeOf raw Is Double OrElse TypeOf raw Is [Single] OrElse TypeOf raw Is Integer OrElse TypeOf raw Is Long OrElse TypeOf raw Is Int16 Then
            result = Convert.ToDecimal(raw, Globalization.CultureInfo.InvariantCulture)
            Return True
        End If

        Dim s = raw.ToString().Trim()
        If s = "" Then Return False

        'Parenthesized negatives: (123.45) => -123.45
        Dim isParenNeg As Boolean = s.StartsWith("(") AndAlso s.EndsWith(")")
        If isParenNeg Then
            s = s.Substring(1, s.Length - 2)
        End If

        ' Percent?
        Dim isPercent As Boolean = s.EndsWith("%")
        If isPercent Then
            s = s.Substring(0, s.Length - 1)
        End If

        'Strip currency symbols & separators
        'Accepting commas, spaces, and leading $, €, £ or the current culture's symbol (¤ in the invariant one)
        s = s.Replace("$", "").Replace("€", "").Replace("£", "").Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol, "")
        'Allow thousands separators
        s = s.Replace(",", "").Replace(" ", "")

        'Parse in a culture-tolerant way: try Invariant first, then CurrentCulture
        Dim style = Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint
        ' The invariant culture is tried first. For example, "($1,234.50)" becomes "1234.50",
        ' which parses and is then negated to -1234.50.
        If Decimal.TryParse(s, style, Globalization.CultureInfo.InvariantCulture, result) OrElse
           Decimal.TryParse(s, style, Globalization.CultureInfo.CurrentCulture, result) Then
            If isParenNeg Then result = -result
            ' Percent values are stored as fractions, for example "45%" becomes 0.45. This matches
            ' the "0.00%" format that ApplyColumnFormats gives such columns.
            If isPercent Then result = result / 100D '=0.0X numeric
            Return True
        End If

        Return False
    End Function

    Private Sub ApplyColumnFormats(ws As IXLWorksheet, dt As DataTable, headerRow As Integer)
        ' ColumnsUsed skips empty columns, so the spacer column between the two tables is left
        ' unformatted.
        For Each col In ws.ColumnsUsed()
            Dim header = col.Cell(headerRow).GetString().ToLowerInvariant()
            If header.Contains("%") OrElse header.Contains("margin") Then
                col.Style.NumberFormat.Format = "0.00%"
            ElseIf header.Contains("$") OrElse header.Contains("cost") OrElse header.Contains("price") OrElse header.Contains("revenue") OrElse header.Contains("profit") Then
                col.Style.NumberFormat.Format = "_($* #,##0.00_);_($* (#,##0.00);_($* ""-""??_);_(@_)"
            Else
                ' If any cell in the column looks numeric, give it thousands separators
                Dim looksNumeric = col.CellsUsed().Any(Function(c)
                                                           Dim s = c.GetString()
                                                           Dim dummy As Double
                                                           Return Double.TryParse(s, dummy)
                                                       End Function)
                If looksNumeric Then col.Style.NumberFormat.Format = "#,##0.00"
            End If
        Next
    End Sub

    Public Sub ExportChartToExcelClosedXml(winChart As System.Windows.Forms.DataVisualization.Charting.Chart, Optional sheetName As String = "ChartExport")

        If winChart Is Nothing OrElse winChart.Series.Count = 0 Then
            MessageBox.Show("No chart to export.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim sfd As SaveFileDialog = New SaveFileDialog()
        sfd.Filter = "Excel Workbook (*.xlsx)|*.xlsx"
        sfd.Title = "Export Chart to Excel"
        sfd.FileName = $"{sheetName}.xlsx"

        Using sfd
            If sfd.ShowDialog() <> DialogResult.OK Then Exit Sub

            Try
                Using wb As New XLWorkbook()
                    Dim ws As IXLWorksheet = wb.Worksheets.Add(sheetName)

                    'Build a table
                    ws.Cell(1, 1).Value = winChart.ChartAreas(0).AxisX.Title

                    For colIdx As Integer = 0 To winChart.Series.Count - 1
                        ws.Cell(1, colIdx + 2).Value = winChart.Series(colIdx).Name
                    Next

                    ' X values come from the first series only, and every other series is read at
                    ' the same point index.
                    Dim pointcount As Integer = winChart.Series(0).Points.Count

                    For pointIdx As Integer = 0 To pointcount - 1
                        ' A point with a category label (text X values) exports its label.
                        If String.IsNullOrEmpty(winChart.Series(0).Points(pointIdx).AxisLabel) Then
                            ws.Cell(pointIdx + 2, 1).Value = winChart.Series(0).Points(pointIdx).XValue
                        Else
                            ws.Cell(pointIdx + 2, 1).Value = winChart.Series(0).Points(pointIdx).AxisLabel
                        End If
                        For seriesIdx As Integer = 0 To winChart.Series.Count - 1
                            ' A series with fewer points than the first leaves its cell empty.
                            If pointIdx >= winChart.Series(seriesIdx).Points.Count Then Continue For
                            ws.Cell(pointIdx + 2, seriesIdx + 2).Value = winChart.Series(seriesIdx).Points(pointIdx).YValues(0) ' chart controls always have YValues(0)
                        Next
                    Next

                    ws.RangeUsed.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center

                    ws.RangeUsed.Style.Font.FontName = "Segoe UI"
                    ws.Columns.AdjustToContents()

                    ' --- Save the chart image to a temp file and add to the sheet ---
                    Dim imgPath As String = Path.Combine(Path.GetTempPath(), $"{Guid.NewGuid()}.png")
                    winChart.SaveImage(imgPath, System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Png)

                    ' Place the image under the table with a little breathing room
                    ws.AddPicture(imgPath).MoveTo(ws.Cell(pointcount + 3, 1)).Scale(1.1, False)

                    ' Clean up the temp PNG after adding (the picture's content is now in the workbook)
                    Try
                        File.Delete(imgPath)
                    Catch
                    End Try

                    ' This runs after the table is built, so when the chart has a title, A1 holds
                    ' that title in bold instead of the X-axis title.
                    If winChart.Titles.Count > 0 Then
                        ws.Cell("A1").Style.Font.Bold = True
                        ws.Cell("A1").Value = winChart.Titles(0).Text
                    End If

                    wb.SaveAs(sfd.FileName)

                End Using

                OpenDocument(sfd.FileName)

            Catch ex As Exception
                MessageBox.Show("Error exporting chart: " & ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Opens a saved document with its default program. Mono's shell execute refuses documents
    ''' ("Access denied") even where xdg-open exists, so off Windows xdg-open is started directly.
    ''' </summary>
    Friend Sub OpenDocument(path As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", """" & path & """")
        Else
            Process.Start(New ProcessStartInfo(path) With {.UseShellExecute = True})
        End If
    End Sub

    ''' <summary>
    ''' Deletion errors, for example a file still locked, are ignored so that the remaining files
    ''' are still attempted.
    ''' </summary>
    Private Sub CleanupTempFiles(files As List(Of String))
        For Each f In files
            Try
                If Not String.IsNullOrEmpty(f) AndAlso File.Exists(f) Then File.Delete(f)
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The control is rendered at its current size, so only its visible area is captured.
    ''' </summary>
    Private Function CaptureControlAsPng(ctrl As Control, baseName As String) As String
        Dim bmp As New Bitmap(ctrl.Width, ctrl.Height)
        ctrl.DrawToBitmap(bmp, New Rectangle(0, 0, ctrl.Width, ctrl.Height))
        ' Mono's DrawToBitmap leaves out child controls (the diagram's blocks), so they are drawn over it, back to front.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            For Each child As Control In ctrl.Controls.Cast(Of Control)().Reverse()
                child.DrawToBitmap(bmp, child.Bounds)
            Next
        End If
        Dim pngPath = Path.Combine(Path.GetTempPath(), $"{Guid.NewGuid()}_{baseName}.png")
        bmp.Save(pngPath, System.Drawing.Imaging.ImageFormat.Png)
        bmp.Dispose()
        Return pngPath
    End Function

    Private Function CaptureGridAsPng(grid As DataGridView, baseName As String) As String
        ' Temporarily expand to full content size so we can render everything (not just what is on screen)
        Dim origHeight = grid.Height
        Dim origWidth = grid.Width
        Dim origFirstDisplayedRow = grid.FirstDisplayedScrollingRowIndex
        Dim origDock = grid.Dock

        Try
            ' A docked grid snaps back to its parent's size, so it is undocked while it is captured.
            grid.Dock = DockStyle.None
            ' Compute the total height needed
            Dim totalRowsHeight As Integer = grid.ColumnHeadersHeight
            For Each row As DataGridViewRow In grid.Rows
                If row.IsNewRow Then Continue For
                totalRowsHeight += row.Height
            Next
            ' The height is capped at 6000 px, so the rows beyond that limit are cut off in the
            ' image.
            totalRowsHeight = Math.Min(totalRowsHeight, 6000)

            ' Total Width (visible columns)
            Dim totalW As Integer = If(grid.RowHeadersVisible, grid.RowHeadersWidth, 0)
            For Each c As DataGridViewColumn In grid.Columns
                If c.Visible Then totalW += c.Width
            Next
            ' The width never shrinks below the grid's current width.
            totalW = Math.Max(totalW, origWidth)

            ' Temporarily size up and render to a bitmap
            grid.Height = totalRowsHeight
            grid.Width = totalW
            Dim bmp As New Bitmap(grid.Width, grid.Height)
            grid.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))

            ' Save to temp PNG
            Dim pngPath = Path.Combine(Path.GetTempPath(), $"{Guid.NewGuid()}_{baseName}.png")
            bmp.Save(pngPath, System.Drawing.Imaging.ImageFormat.Png)
            bmp.Dispose()
            Return pngPath
        Finally
            ' Restore control size and scroll
            grid.Height = origHeight
            grid.Width = origWidth
            grid.Dock = origDock
            If origFirstDisplayedRow >= 0 AndAlso origFirstDisplayedRow < grid.RowCount Then
                Try
                    grid.FirstDisplayedScrollingRowIndex = origFirstDisplayedRow
                Catch
                End Try
            End If
        End Try
    End Function

End Module
