Imports System.IO.Compression
Imports ClosedXML.Excel

''' <summary>Exports and help documents, through the main window's menus as a user runs them.</summary>
Public Class ExportTests

    ''' <summary>Answers the next save dialog with the given path, then runs andThen (the next dialog's answer).</summary>
    Private Shared Sub SaveAs(target As String, andThen As Action)
        ' The save dialog is matched by its form name. Its editable combo box (DropDown style) is
        ' taken as the file-name box, and AcceptButton submits the typed path.
        Ui.Answer(Of Form)(Sub(d)
                               d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = target
                               d.AcceptButton.PerformClick()
                               ' andThen runs only after the first dialog is accepted, so the
                               ' second answer is set up for the dialog that follows, not for this
                               ' one.
                               andThen()
                           End Sub, "DialogForm")
    End Sub

    Private Shared Function TempFile(extension As String) As String
        ' A GUID in "N" form is 32 hex digits with no hyphens, so names do not clash between runs.
        ' With an empty extension, the result serves as a folder that does not exist.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    <Fact>
    Public Sub PowerPointExportWritesPnLAndDiagramSlides()
        Dim target = TempFile(".pptx")
        Dim columnsWidth As Integer, block As Rectangle, failed As List(Of String) = Nothing
        Ui.Run(Sub()
                   Dim f = StartMain()
                   AddOperation(f, "Mixing")
                   ' The sum of the column widths is the least width the P&L slide image must
                   ' reach.
                   columnsWidth = f.dgvFinance.Columns.Cast(Of DataGridViewColumn)().Sum(Function(c) c.Width)
                   ' The block's bounds locate a pixel that must be light blue on the diagram
                   ' slide.
                   block = f.blocks(1).Bounds
                   ' The file dialog and message box answers are set up before the menu click that
                   ' shows them.
                   Ui.AnswerFileDialog(target)
                   Ui.AnswerMessageBox()
                   f.CopyBlockFlowDiagramToolStripMenuItem.PerformClick()
                   ' A presentation that cannot be written (no such folder) is reported.
                   Ui.AnswerFileDialog(Path.Combine(TempFile(""), "PnL.pptx"))
                   ' The list returned by AnswerMessageBox collects the texts shown, and it is
                   ' read after the click.
                   failed = Ui.AnswerMessageBox()
                   f.CopyBlockFlowDiagramToolStripMenuItem.PerformClick()
               End Sub)
        ' Exactly one message is expected from the failed export, and it starts with the export
        ' title and the failure text.
        Assert.StartsWith("Export: Export failed: ", failed.Single())
        ' The written file is opened as a zip, and its entries must be exactly the two slide
        ' images, in slide order.
        Using zip As New ZipArchive(File.OpenRead(target))
            Assert.Equal({"slide1.png", "slide2.png"}, zip.Entries.Select(Function(e) e.FullName).ToArray())
            ' The P&L slide holds both columns; the diagram slide holds the block, light blue, where it stands.
            Using pnl As New Bitmap(zip.Entries(0).Open()), diagram As New Bitmap(zip.Entries(1).Open())
                Assert.True(pnl.Width >= columnsWidth)
                ' The pixel two in from the block's top-left corner lies inside its fill, away
                ' from the border.
                Assert.Equal(Color.LightBlue.ToArgb(), diagram.GetPixel(block.Left + 2, block.Top + 2).ToArgb())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportWritesThePnLRows()
        Dim target = TempFile(".xlsx")
        Dim labels As String() = Nothing
        Ui.Run(Sub()
                   Dim f = StartMain()
                   AddOperation(f, "Mixing")
                   ' Labels are taken from the grid as shown, skipping the new-row line and
                   ' trimming spaces, so indented rows compare by their text alone.
                   labels = f.dgvFinance.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value).Trim()).ToArray()
                   Ui.AnswerFileDialog(target)
                   f.ExportPLToExcelToolStripMenuItem.PerformClick()
               End Sub)
        Using wb As New XLWorkbook(target)
            Dim ws = wb.Worksheet("PnL")
            ' Row 1 is a header, so the last used row is the number of labels plus one, with
            ' nothing written below.
            Assert.Equal(labels.Length + 1, ws.LastRowUsed().RowNumber())
            ' Column A, from row 2 down, must repeat the grid's labels in order.
            Assert.Equal(labels, Enumerable.Range(2, labels.Length).Select(Function(r) ws.Cell(r, 1).GetString()).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub UnitOperationsExcelExportWritesChartSeriesAsColumns()
        Dim gridFile = TempFile(".xlsx"), chartFile = TempFile(".xlsx")
        Dim names As String() = Nothing, values As Double() = Nothing, labels As String() = Nothing
        Ui.Run(Sub()
                   Dim f = StartMain()
                   AddOperation(f, "Mixing")
                   ' A product price (as the products dialog stores it) and an equipment cost on the block
                   ' (as the property grid sets it), so there is data to analyse.
                   f.productProps.ProductLines = New List(Of ProductLine) From {New ProductLine With {.ProductName = "Cream", .Percent = 100, .Value = 2}}
                   ' The first block whose operation is Mixing gets the cost.
                   f.blocks.Select(Function(b) DirectCast(b.Tag, UnitProps)).First(Function(u) u.Operation = "Mixing").EquipmentCost = 50000
                   Invoke(f, "ShowVolume_Change")
                   Ui.Answer(Of frmAnalyzeBlocks)(Sub(w)
                                                      names = w.BlocksChart.Series.Cast(Of DataVisualization.Charting.Series)().Select(Function(s) s.Name).ToArray()
                                                      values = w.BlocksChart.Series(0).Points.Select(Function(p) p.YValues(0)).ToArray()
                                                      labels = w.BlocksChart.Series(0).Points.Select(Function(p) p.AxisLabel).ToArray()
                                                      ' The names, values and labels are read before the
                                                      ' export. SaveAs answers the grid's save dialog and
                                                      ' then sets up the chart file's dialog, so one
                                                      ' toolbar click writes both files.
                                                      SaveAs(gridFile, Sub() Ui.AnswerFileDialog(chartFile))
                                                      w.ToolStripExcelExport.PerformClick()
                                                      w.Close()
                                                  End Sub)
                   f.UnitOperationsAnalysisToolStripMenuItem.PerformClick()
               End Sub)
        Assert.True(File.Exists(gridFile))
        Assert.NotEmpty(values)
        Using wb As New XLWorkbook(chartFile)
            Dim ws = wb.Worksheet(1)
            ' Series names run along row 1 from column B, and column A holds the categories.
            Assert.Equal(names, Enumerable.Range(2, names.Length).Select(Function(c) ws.Cell(1, c).GetString()).ToArray())
            ' The first series' values fill column B from row 2.
            Assert.Equal(values, Enumerable.Range(2, values.Length).Select(Function(r) ws.Cell(r, 2).GetDouble()).ToArray())
            ' The bars' categories, not their index numbers.
            Assert.Equal(labels, Enumerable.Range(2, labels.Length).Select(Function(r) ws.Cell(r, 1).GetString()).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ExcelExportsKeepATextPriceAndASeriesWithFewerPoints()
        Dim gridFile = TempFile(".xlsx"), chartFile = TempFile(".xlsx")
        Dim shown As New List(Of String)
        Ui.Run(Sub()
                   ' A grid and a chart are built in code, outside any window. One price is
                   ' numeric text and one is not, and the Actual series has one point against
                   ' Plan's two.
                   Dim g As New DataGridView()
                   g.Columns.Add("Item", "Item") : g.Columns.Add("Price", "Price")
                   g.Rows.Add("Box", "1.50") : g.Rows.Add("Lid", "n/a")
                   Dim c As New DataVisualization.Charting.Chart()
                   c.ChartAreas.Add(New DataVisualization.Charting.ChartArea("Main"))
                   c.Series.Add(New DataVisualization.Charting.Series("Plan")) : c.Series.Add(New DataVisualization.Charting.Series("Actual"))
                   c.Series(0).Points.AddXY(1, 10) : c.Series(0).Points.AddXY(2, 20) : c.Series(1).Points.AddXY(1, 12)
                   ' A failed export shows its error in a message box.
                   Dim grid = Ui.AnswerMessageBox()
                   Ui.AnswerFileDialog(gridFile)
                   OfficeConnection.ExportGridClosedXml(g, "Prices")
                   Dim chart = Ui.AnswerMessageBox()
                   Ui.AnswerFileDialog(chartFile)
                   OfficeConnection.ExportChartToExcelClosedXml(c, "Plan")
                   shown.AddRange(grid.Concat(chart))
               End Sub)
        ' Neither export may have shown a message box.
        Assert.Empty(shown)
        Using wb As New XLWorkbook(gridFile)
            Dim ws = wb.Worksheet(1)
            ' Numeric text becomes a number cell, so "1.50" reads as 1.5; other text stays text.
            Assert.Equal((1.5, "n/a"), (ws.Cell(2, 2).GetDouble(), ws.Cell(3, 2).GetString()))
        End Using
        Using wb As New XLWorkbook(chartFile)
            Dim ws = wb.Worksheet(1)
            ' Row 3 holds Plan's second point. Actual has no second point, so its cell in column C
            ' stays empty.
            Assert.Equal(20.0, ws.Cell(3, 2).GetDouble())
            Assert.True(ws.Cell(3, 3).IsEmpty())
        End Using
    End Sub

    <Fact>
    Public Sub HelpItemWritesItsPdf()
        Dim pdf = Path.Combine(Path.GetTempPath(), "TEAEplained.pdf")
        ' Deleting the file first means the check reads a file written by this run, not one left
        ' from an earlier run.
        File.Delete(pdf)
        Ui.Run(Sub() My.MyProject.Forms.Form1.WhatIsTEAToolStripMenuItem.PerformClick())
        ' A PDF file begins with the characters %PDF.
        Assert.Equal("%PDF", File.ReadAllText(pdf).Substring(0, 4))
    End Sub
End Class
