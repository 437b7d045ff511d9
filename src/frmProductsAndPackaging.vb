' Lets the user edit two bound lists, product lines and packaging lines, in two grids, and fills
' them from an Excel workbook through ClosedXML. Load binds each BindingList to its grid through a
' BindingSource, and both grids share one context menu for deleting rows. OK commits pending
' edits, checks that product percents sum to 100 and returns DialogResult.OK; the caller reads the
' lists back from the two public properties. Each Excel import opens a workbook, shows the nested
' mapping dialog to pick a sheet and a column for each field, then appends or replaces lines row
' by row. When the Mono runtime is detected, helper calls on frmIngredients take over adding and
' removing lines.
Imports System.Globalization
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports ClosedXML.Excel
Imports System.IO

Public Class frmProductsAndPackaging

    ''' <summary>
    ''' One context menu shared by both grids; DeleteRows works out from the menu which grid it was
    ''' opened on.
    ''' </summary>
    Private ctxGrids As ContextMenuStrip


    ''' <summary>
    ''' Set by the caller before the form is shown, or created empty in Load; the grids edit these
    ''' list objects directly, so the caller sees every change through the same references.
    ''' </summary>
    Public Property ProductLines As BindingList(Of ProductLine)
    Public Property PackagingLines As BindingList(Of PackagingLine)

    ''' <summary>
    ''' Sit between each list and its grid; the import and OK handlers call EndEdit and
    ''' ResetBindings on them, and they stay Nothing until Load has run.
    ''' </summary>
    Dim bsProducts As BindingSource
    Dim bsPackaging As BindingSource


    ''' <summary>
    ''' Wires the menu, binds each grid to its list through a BindingSource, maps designer columns
    ''' to properties and sets display formats.
    ''' </summary>
    Private Sub frmProductsAndPackaging_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Build context menu once
        If ctxGrids Is Nothing Then
            ' The Nothing check keeps the menu and its Click handler from being created twice if
            ' Load runs again.
            ctxGrids = New ContextMenuStrip()

            Dim miDelete As New ToolStripMenuItem("Delete Row(s)")

            ' Only the single Delete item exists, so the handler needs no check of which item was
            ' clicked.
            AddHandler miDelete.Click, AddressOf DeleteRows


            ctxGrids.Items.Add(miDelete)
        End If

        ' Attach to both optional grids
        ProductsGrid.ContextMenuStrip = ctxGrids
        ' One menu instance serves both grids; SourceControl, read in DeleteRows, tells them
        ' apart.
        PackagingGrid.ContextMenuStrip = ctxGrids


        ' Initialize optional lists if needed

        If ProductLines Is Nothing Then
            ' A caller that assigns no lists still gets working grids, and after OK it can read
            ' these new lists back.
            ProductLines = New BindingList(Of ProductLine)()
        End If
        If PackagingLines Is Nothing Then
            PackagingLines = New BindingList(Of PackagingLine)()
        End If

        ' Binding through a BindingSource rather than the list itself gives one place to commit
        ' edits (EndEdit) and to force a redraw (ResetBindings) after an import.
        bsProducts = New BindingSource With {.DataSource = ProductLines}

        bsPackaging = New BindingSource With {.DataSource = PackagingLines}

        ' With auto-generation off, only the designer columns appear, and each shows data only
        ' through the DataPropertyName set below.
        ProductsGrid.AutoGenerateColumns = False

        PackagingGrid.AutoGenerateColumns = False

        ' Each DataPropertyName must match a public property name on ProductLine or PackagingLine
        ' exactly; a mismatch leaves that column blank.
        clmProductName.DataPropertyName = "ProductName"
        clmProductNumber.DataPropertyName = "ProductNumber"
        clmPercent.DataPropertyName = "Percent"
        clmValue.DataPropertyName = "Value"
        clmComment.DataPropertyName = "Comment"

        clmPackagingName.DataPropertyName = "PackagingName"
        clmPackagingNumber.DataPropertyName = "PackagingNumber"
        clmPackagingCost.DataPropertyName = "PackagingCost"
        clmPackagingUsage.DataPropertyName = "PackagingUsage"
        clmPackagingComment.DataPropertyName = "PackagingComment"
        ' DataSource is assigned after the property names so the columns bind on first display.
        ProductsGrid.DataSource = bsProducts
        PackagingGrid.DataSource = bsPackaging

        ' A new-row line at the bottom lets users type new lines, and EditOnEnter opens a cell for
        ' typing as soon as it gets focus.
        ProductsGrid.AllowUserToAddRows = True
        ProductsGrid.AllowUserToDeleteRows = True
        ProductsGrid.EditMode = DataGridViewEditMode.EditOnEnter
        PackagingGrid.AllowUserToAddRows = True
        PackagingGrid.AllowUserToDeleteRows = True
        PackagingGrid.EditMode = DataGridViewEditMode.EditOnEnter
        ' Mono's new-row line loses what is typed (see frmIngredients.AddLineOnNewRowEntry).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Type.GetType("Mono.Runtime") returns Nothing on the .NET Framework, so this block
            ' runs only under Mono.
            frmIngredients.AddLineOnNewRowEntry(ProductsGrid, bsProducts)
            frmIngredients.AddLineOnNewRowEntry(PackagingGrid, bsPackaging)
            ' Mono parses "$4,000.00" back when a cell is left untouched (see frmIngredients.EditStoredValue).
            frmIngredients.EditStoredValue(ProductsGrid)
            frmIngredients.EditStoredValue(PackagingGrid)
        End If


        clmPercent.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Shows one decimal place, so a stored 33.333 is shown as 33.3 while the full value stays
        ' in the list.
        clmPercent.DefaultCellStyle.Format = "0.0"
        clmValue.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' A value of 4000 is shown as "$4,000.00"; the dollar sign and thousands separator exist
        ' only in the display text.
        clmValue.DefaultCellStyle.Format = "$#,##0.00"

        clmPackagingCost.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        clmPackagingCost.DefaultCellStyle.Format = "$#,##0.00"
        ' Usage has alignment but no format string, so it is shown with the default number
        ' formatting.
        clmPackagingUsage.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub

    ''' <summary>
    ''' Commits edits, drops blank lines under Mono, warns when product percents do not total 100,
    ''' then closes with OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' A cell still being edited holds its text in the editing control; Validate and the two
        ' grid EndEdit calls push it to the row, and the BindingSource EndEdit commits it to the
        ' list, so the percent sum below sees the last typed value.
        Me.Validate()
        ProductsGrid.EndEdit()

        PackagingGrid.EndEdit()

        ' The null-conditional calls skip the BindingSource commit if Load never ran and the
        ' sources were never created.
        bsProducts?.EndEdit()
        bsPackaging?.EndEdit()
        ' Under Mono a line is added as soon as a new-row line is entered (see Load); lines left blank go.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' A line counts as blank only when every text field is empty and every number is 0; a
            ' line with a comment alone is kept.
            frmIngredients.RemoveLines(ProductsGrid, ProductLines.Where(Function(l) l.ProductName = "" AndAlso l.ProductNumber = "" AndAlso
                                           l.Percent = 0 AndAlso l.Value = 0 AndAlso l.Comment = ""))
            frmIngredients.RemoveLines(PackagingGrid, PackagingLines.Where(Function(l) l.PackagingName = "" AndAlso l.PackagingNumber = "" AndAlso
                                           l.PackagingCost = 0 AndAlso l.PackagingUsage = 0 AndAlso l.PackagingComment = ""))
        End If


        ' validations go here.
        Dim total = 0.0
        ' The sum reads ProductLines by grid row index, which relies on grid row i showing list
        ' item i and on the new-row line being last.
        If ProductsGrid.RowCount > 0 Then
            ' With three lines plus the new-row line, RowCount is 4 and i runs 0 to 2; percents
            ' 50, 30 and 20 sum to 100, so no message is shown.
            For i = 0 To ProductsGrid.RowCount - 2  'ignore last row (new Row) on datagrid

                total = total + Me.ProductLines(i).Percent
            Next

            ' The tolerance absorbs floating-point error: 33.3333333 three times plus 0.0000001
            ' still passes, while 50, 30 and 19.9 (a sum of 99.9) triggers the warning.
            If Math.Abs(total - 100) > 0.0001 Then
                MessageBox.Show("Total Products Percentages is not 100", "Material Balance Warning", MessageBoxButtons.OK)
            End If
        End If

        ' The warning does not stop the form: after the user dismisses it, the dialog still closes
        ' with OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves the lists as edited; only the DialogResult tells the caller to discard
        ' them.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles the shared menu's Delete item for whichever grid opened it, after a Yes/No
    ''' confirmation.
    ''' </summary>
    Private Sub DeleteRows(sender As Object, e As EventArgs)
        ' Identify the grid that opened the menu
        Dim ctx = CType(sender, ToolStripItem).Owner
        ' SourceControl is the control the menu was last opened on, so one handler serves both
        ' grids.
        Dim grid = DirectCast(CType(ctx, ContextMenuStrip).SourceControl, DataGridView)
        ' Only full-row selections count; cells selected without their row header give a count of
        ' 0 and nothing is deleted.
        If grid.SelectedRows.Count = 0 Then Return

        Dim result = MessageBox.Show($"Delete {grid.SelectedRows.Count} row(s)?",
                                     "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result <> DialogResult.Yes Then Return
        ' Mono's Rows.Remove leaves the line in the list (see frmIngredients.RemoveLines).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' The new-row placeholder has no list item of its own, so it is filtered out before
            ' the bound objects are passed on; the Return keeps the .NET loop below from running
            ' as well.
            frmIngredients.RemoveLines(grid, grid.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.DataBoundItem))
            Return
        End If

        ' The new-row line cannot be removed, so it is skipped even when it is selected.
        For Each r As DataGridViewRow In grid.SelectedRows
            If Not r.IsNewRow Then
                ' On .NET this removes the bound object from the BindingList (Mono's does not, see above)
                grid.Rows.Remove(r)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Handles values that cannot be converted to a bound property's type (for example, letters
    ''' typed into Percent) in either grid.
    ''' </summary>
    Private Sub AnyGrid_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) _
           Handles PackagingGrid.DataError, ProductsGrid.DataError
        MessageBox.Show("Please enter a valid numeric value.", "Invalid Input",
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
        e.ThrowException = False   ' prevents the crash
    End Sub

    Private Sub PackagingGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles PackagingGrid.CellContentClick

    End Sub

    ''' <summary>
    ''' Reads the first used row as header text, one entry per column from column 1 to that row's
    ''' last used cell, trimmed.
    ''' </summary>
    Private Function GetHeaders(ws As IXLWorksheet) As List(Of String)
        Dim headers As New List(Of String)()
        Dim firstRow = ws.FirstRowUsed()
        If firstRow Is Nothing Then Return headers

        ' Every column from 1 up is read, including blank ones, so list index i always stands for
        ' sheet column i + 1.
        Dim hdrRow = ws.Row(firstRow.RowNumber())
        Dim lastCell = hdrRow.LastCellUsed()
        If lastCell Is Nothing Then Return headers

        ' If the header row uses B1 "Name" and D1 "Cost", the result is {"", "Name", "", "Cost"},
        ' with empty strings holding the places of columns A and C.
        For c As Integer = 1 To lastCell.Address.ColumnNumber
            headers.Add(hdrRow.Cell(c).GetString().Trim())
        Next

        Return headers
    End Function

    ''' <summary>
    ''' Turns cell text into a Double, trying the current culture, then the invariant culture, then
    ''' both again after stripping everything but digits, '.', ',' and '-'; text that still fails
    ''' becomes 0.
    ''' </summary>
    Private Function ParseDoubleOrZero(s As String) As Double
        ' Treat blank/whitespace as 0 (no exception)
        If s Is Nothing Then Return 0.0
        s = s.Trim()
        If s = "" Then Return 0.0

        ' Try current culture first
        Dim value As Double
        ' These styles accept a sign, decimal point, exponent and thousands separators but not
        ' currency or percent symbols, so "$4,000.00" and "12.5%" fail here and reach the cleanup
        ' below.
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite,
                           CultureInfo.CurrentCulture, value) Then
            Return value
        End If

        ' Fallback to invariant
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite,
                           CultureInfo.InvariantCulture, value) Then
            Return value
        End If

        ' Very light cleanup: remove non-numeric noise (%, letters, spaces), keep separators
        s = System.Text.RegularExpressions.Regex.Replace(s, "[^\d\.,\-]", "")
        ' After cleanup, "12.5%" is "12.5" and parses as 12.5, "$4,000.00" is "4,000.00" and
        ' parses as 4000 under en-US or invariant rules, and "n/a" is empty, fails both tries and
        ' ends as 0.
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands,
                           CultureInfo.CurrentCulture, value) Then
            Return value
        End If
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands,
                           CultureInfo.InvariantCulture, value) Then
            Return value
        End If

        ' Couldn't parse; do NOT throw—just use 0
        Return 0.0
    End Function

    ''' <summary>
    ''' Turns the header chosen in a mapping combo into a 1-based column number, or -1 for a blank
    ''' choice, "&lt;None&gt;", or a header not in the map.
    ''' </summary>
    Private Function GetColIndex(selectedHeader As String, map As Dictionary(Of String, Integer)) As Integer
        If String.IsNullOrWhiteSpace(selectedHeader) Then Return -1
        If String.Equals(selectedHeader, ExcelImportDialog5.MapNoneText, StringComparison.OrdinalIgnoreCase) Then Return -1
        Dim idx As Integer
        If map.TryGetValue(selectedHeader, idx) Then Return idx
        Return -1
    End Function

    ''' <summary>
    ''' Imports product lines: pick a workbook, map columns in the dialog, then build one
    ''' ProductLine per data row that has a name.
    ''' </summary>
    Private Sub btnLoadProductsFromExcel_Click(sender As Object, e As EventArgs) Handles btnLoadProductsFromExcel.Click
        Using ofd As New OpenFileDialog With {
            .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
            .Title = "Select Excel File"
        }
            ' Leaving the file dialog without OK ends the import with no change to the list.
            If ofd.ShowDialog(Me) <> DialogResult.OK Then Return

            Try
                ' The workbook stays open until the end of the mapping dialog, because the
                ' sheet-change handler below reads it while the dialog is shown.
                Using wb As New XLWorkbook(ofd.FileName)

                    Dim sheetNames = wb.Worksheets.Select(Function(w) w.Name).ToList()
                    ' A workbook with no sheets stops here before any dialog opens.
                    If sheetNames.Count = 0 Then
                        MessageBox.Show("No worksheets found.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If

                    ' The five labels give the dialog's mapping rows in order, so Cmb1 to Cmb5 are
                    ' read below as name, number, percent, value and comment.
                    Using dlg As New ExcelImportDialog5(
                        sheetNames,
                        "Import Products from Excel",
                        "Product Name:", "Product Number:", "Percent:", "Value ($/ton):", "Comment:"
                    )

                        Dim firstSheetName As String = sheetNames(0)
                        Dim firstSheet As IXLWorksheet = wb.Worksheet(firstSheetName)
                        ' The dialog's constructor already selects sheet 0 before the handler
                        ' below is attached, so the first sheet's headers must be loaded here
                        ' explicitly.
                        dlg.LoadHeaders(GetHeaders(firstSheet))

                        AddHandler dlg.CmbSheet.SelectedIndexChanged,
                        Sub(s, ev)
                            ' Each time the user picks another sheet, the mapping combos are
                            ' refilled from that sheet's headers and auto-mapped again.
                            Dim selectedName = TryCast(dlg.CmbSheet.SelectedItem, String)
                            If String.IsNullOrWhiteSpace(selectedName) Then
                                dlg.LoadHeaders(New List(Of String)())
                                Return
                            End If
                            Dim sheet As IXLWorksheet = wb.Worksheet(selectedName)
                            dlg.LoadHeaders(GetHeaders(sheet))
                        End Sub

                        ' Cancel ends the import; the Using blocks close both the dialog and the
                        ' workbook.
                        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

                        Dim chosenSheetName As String = TryCast(dlg.CmbSheet.SelectedItem, String)
                        If String.IsNullOrWhiteSpace(chosenSheetName) Then
                            MessageBox.Show("Please select a worksheet.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If
                        Dim ws = wb.Worksheet(chosenSheetName)

                        ' Headers are read again from the chosen sheet so the column numbers match
                        ' what the mapping combos were filled from.
                        Dim headers = GetHeaders(ws)
                        If headers.Count = 0 Then
                            MessageBox.Show("No headers found in row 1.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If

                        ' header dictionary
                        Dim hdrMap As Dictionary(Of String, Integer)
                        ' Case-insensitive, so a combo text of "percent" still finds the header
                        ' "Percent".
                        hdrMap = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
                        For idx As Integer = 1 To headers.Count
                            Dim h = headers(idx - 1)
                            ' Blank headers are skipped, and a repeated header keeps its first
                            ' column; with "Name" in columns 2 and 5, "Name" maps to 2.
                            If h <> "" AndAlso hdrMap.ContainsKey(h) = False Then
                                hdrMap(h) = idx
                            End If
                        Next

                        ' Resolve columns
                        ' c1 = Name, c2 = Number
                        Dim c1 As Integer = GetColIndex(dlg.Cmb1.Text, hdrMap)
                        Dim c2 As Integer = GetColIndex(dlg.Cmb2.Text, hdrMap)
                        Dim c3 As Integer = GetColIndex(dlg.Cmb3.Text, hdrMap)
                        Dim c4 As Integer = GetColIndex(dlg.Cmb4.Text, hdrMap)
                        Dim c5 As Integer = GetColIndex(dlg.Cmb5.Text, hdrMap)
                        ' Name is the only required column, because it decides which rows become
                        ' lines; the other four may be left as "<None>".
                        If c1 < 1 Then
                            MessageBox.Show("Please map a valid column for Product Name.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If

                        Dim firstRowUsed As IXLRow = ws.FirstRowUsed()
                        ' Data starts on the row after the first used row, so headers on row 3
                        ' mean data is read from row 4 through the last used row.
                        Dim headerRowNum As Integer = If(firstRowUsed IsNot Nothing, firstRowUsed.RowNumber(), 1)

                        Dim startRow As Integer = headerRowNum + 1
                        Dim lastRowUsed As IXLRow = ws.LastRowUsed()
                        Dim lastRow As Integer = If(lastRowUsed IsNot Nothing, lastRowUsed.RowNumber(), headerRowNum)

                        ' A sheet holding only a header row gives lastRow = headerRowNum, one less
                        ' than startRow, and the import stops.
                        If lastRow < startRow Then
                            MessageBox.Show("No data rows found.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If

                        ' Any open edit is committed before Clear so no pending cell value is
                        ' applied to a line that is being removed; without the box checked,
                        ' imported lines are appended.
                        If dlg.ChkReplace.Checked Then
                            Me.Validate()
                            ProductsGrid.EndEdit()
                            bsProducts?.EndEdit()
                            ProductLines.Clear()
                        End If

                        ' Under Mono, a first line added beneath the new-row placeholder also adds a blank line.
                        Dim added As Integer = 0 : ProductsGrid.AllowUserToAddRows = False
                        ' Rows are read in sheet order, so lines are added in that order.
                        For r As Integer = startRow To lastRow
                            Dim name As String = ws.Cell(r, c1).GetString().Trim()
                            ' Rows with a blank name are skipped and not counted, so blank rows
                            ' between blocks of data are harmless.
                            If name = "" Then Continue For

                            Dim pl As New ProductLine With {
                                .ProductName = name
                            }

                            If c2 >= 1 Then
                                pl.ProductNumber = ws.Cell(r, c2).GetString().Trim()
                            End If

                            ' PERCENT (c3)
                            If c3 >= 1 Then
                                Dim cPct = ws.Cell(r, c3)
                                Dim pct As Double
                                ' Number cells are read as stored; text cells go through
                                ' ParseDoubleOrZero, so text that cannot be read gives 0 instead
                                ' of an exception.
                                If cPct.DataType = XLDataType.Number Then
                                    pct = cPct.GetDouble()
                                Else
                                    pct = ParseDoubleOrZero(cPct.GetString())
                                End If
                                ' Fractions are scaled to the 0–100 range the grid shows, so 0.25 and
                                ' the text "0.25" become 25. Values above 1 and text with a percent
                                ' sign, such as 25 or "25%", are already whole percents.
                                If pct <= 1 AndAlso (cPct.DataType = XLDataType.Number OrElse Not cPct.GetString().Contains("%")) Then pct = pct * 100.0
                                ' A number cell of 1 becomes 100, and the text "0.5%" stays 0.5
                                ' because its percent sign marks it as already a whole percent.
                                pl.Percent = pct
                            End If

                            ' Value ($/ton) (c4)
                            If c4 >= 1 Then
                                Dim cVal = ws.Cell(r, c4)
                                If cVal.DataType = XLDataType.Number Then
                                    ' Values take no scaling, so a cell showing "$4,000.00" as a
                                    ' number or as text both become 4000.
                                    pl.Value = cVal.GetDouble()
                                Else
                                    pl.Value = ParseDoubleOrZero(cVal.GetString())
                                End If
                            End If


                            If c5 >= 1 Then
                                pl.Comment = ws.Cell(r, c5).GetString().Trim()
                            End If

                            ' Each Add goes through the BindingList, so the grid is told of every
                            ' new line as it is added.
                            ProductLines.Add(pl)
                            added += 1
                        Next

                        ' Refresh grid and report
                        ProductsGrid.AllowUserToAddRows = True : bsProducts.ResetBindings(False)
                        ' ResetBindings(False) signals a data-only change so the grid rereads
                        ' every row; Refresh then repaints.
                        ProductsGrid.Refresh()
                        MessageBox.Show($"Imported {added} product line(s) from '{chosenSheetName}'.",
                                    "Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Using
                End Using
            Catch ex As Exception
                ' Covers files ClosedXML cannot open or read as well as sheet read errors; lines
                ' added before a failure stay in the list.
                MessageBox.Show("Excel product import failed: " & ex.Message, "Error",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Imports packaging lines the same way as products, using the packaging fields and no percent
    ''' scaling.
    ''' </summary>
    Private Sub btnLoadPackagingFromExcel_Click(sender As Object, e As EventArgs) Handles btnLoadPackagingFromExcel.Click
        Using ofd As New OpenFileDialog With {
           .Filter = "Excel Workbook (*.xlsx)|*.xlsx",
           .Title = "Select Excel File"}

            If ofd.ShowDialog(Me) <> DialogResult.OK Then Return

            Try
                Using wb As New XLWorkbook(ofd.FileName)

                    Dim sheetNames = wb.Worksheets.Select(Function(w) w.Name).ToList()
                    If sheetNames.Count = 0 Then
                        MessageBox.Show("No worksheets found.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If

                    ' Row order here is name, number, usage, cost, comment, so c3 fills
                    ' PackagingUsage and c4 fills PackagingCost, unlike the grid's column order of
                    ' cost before usage.
                    Using dlg As New ExcelImportDialog5(
                        sheetNames,
                        "Import Packaging from Excel",
                        "Packaging Name:", "Packaging Number:", "Usage (#/ton):", "Cost ($):", "Comment:")

                        Dim firstSheetName As String = sheetNames(0)
                        Dim firstSheet As IXLWorksheet = wb.Worksheet(firstSheetName)
                        dlg.LoadHeaders(GetHeaders(firstSheet))

                        AddHandler dlg.CmbSheet.SelectedIndexChanged,
                               Sub(s, ev)
                                   Dim selectedName = TryCast(dlg.CmbSheet.SelectedItem, String)
                                   If String.IsNullOrWhiteSpace(selectedName) Then
                                       dlg.LoadHeaders(New List(Of String)())
                                       Return
                                   End If
                                   Dim sheet As IXLWorksheet = wb.Worksheet(selectedName)
                                   dlg.LoadHeaders(GetHeaders(sheet))
                               End Sub

                        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return

                        Dim chosenSheetName As String = TryCast(dlg.CmbSheet.SelectedItem, String)
                        If String.IsNullOrWhiteSpace(chosenSheetName) Then
                            MessageBox.Show("Please select a worksheet.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If
                        Dim ws = wb.Worksheet(chosenSheetName)

                        Dim headers = GetHeaders(ws)
                        If headers.Count = 0 Then
                            MessageBox.Show("No headers found in row 1.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If

                        ' header dictionary
                        Dim hdrMap As Dictionary(Of String, Integer)
                        hdrMap = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
                        For idx As Integer = 1 To headers.Count
                            Dim h = headers(idx - 1)
                            If h <> "" AndAlso hdrMap.ContainsKey(h) = False Then
                                hdrMap(h) = idx
                            End If
                        Next

                        ' Resolve columns
                        Dim c1 As Integer = GetColIndex(dlg.Cmb1.Text, hdrMap) 'Material Name
                        Dim c2 As Integer = GetColIndex(dlg.Cmb2.Text, hdrMap) 'Material Number
                        Dim c3 As Integer = GetColIndex(dlg.Cmb3.Text, hdrMap) 'Usage (#/ton)
                        Dim c4 As Integer = GetColIndex(dlg.Cmb4.Text, hdrMap) 'Material Cost ($)
                        Dim c5 As Integer = GetColIndex(dlg.Cmb5.Text, hdrMap) 'Comment. 
                        ' As with products, the name column is required and decides which rows are
                        ' imported.
                        If c1 < 1 Then
                            MessageBox.Show("Please map a valid column for Packaging Name.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If

                        Dim firstRowUsed As IXLRow = ws.FirstRowUsed()
                        Dim headerRowNum As Integer = If(firstRowUsed IsNot Nothing, firstRowUsed.RowNumber(), 1)

                        Dim startRow As Integer = headerRowNum + 1
                        Dim lastRowUsed As IXLRow = ws.LastRowUsed()
                        Dim lastRow As Integer = If(lastRowUsed IsNot Nothing, lastRowUsed.RowNumber(), headerRowNum)

                        If lastRow < startRow Then
                            MessageBox.Show("No data rows found.", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If

                        If dlg.ChkReplace.Checked Then
                            Me.Validate()
                            PackagingGrid.EndEdit()
                            bsPackaging?.EndEdit()
                            PackagingLines.Clear()
                        End If

                        ' Under Mono, a first line added beneath the new-row placeholder also adds a blank line.
                        Dim added As Integer = 0 : PackagingGrid.AllowUserToAddRows = False
                        ' Rows with a blank name are skipped and not counted in the total shown at
                        ' the end.
                        For r As Integer = startRow To lastRow
                            Dim name As String = ws.Cell(r, c1).GetString().Trim()
                            If name = "" Then Continue For

                            Dim pl As New PackagingLine With {
                                .PackagingName = name
                            }

                            If c2 >= 1 Then
                                pl.PackagingNumber = ws.Cell(r, c2).GetString().Trim()
                            End If

                            ' Usage per finished ton (c3)
                            If c3 >= 1 Then
                                ' Usage and cost are read as plain numbers; number cells are used
                                ' as stored and text goes through ParseDoubleOrZero, with no
                                ' scaling of either.
                                Dim c = ws.Cell(r, c3)
                                If c.DataType = XLDataType.Number Then
                                    pl.PackagingUsage = c.GetDouble()
                                Else
                                    pl.PackagingUsage = ParseDoubleOrZero(c.GetString())
                                End If
                            End If

                            If c4 >= 1 Then
                                Dim c = ws.Cell(r, c4)
                                If c.DataType = XLDataType.Number Then
                                    pl.PackagingCost = c.GetDouble()
                                Else
                                    pl.PackagingCost = ParseDoubleOrZero(c.GetString())
                                End If

                            End If
                            If c5 >= 1 Then
                                pl.PackagingComment = ws.Cell(r, c5).GetString().Trim()
                            End If

                            ' Added one at a time through the BindingList, so lines added before a
                            ' failure remain.
                            PackagingLines.Add(pl)
                            added += 1
                        Next

                        ' Refresh grid and report
                        PackagingGrid.AllowUserToAddRows = True : bsPackaging.ResetBindings(False)
                        PackagingGrid.Refresh()
                        MessageBox.Show($"Imported {added} packaging line(s) from '{chosenSheetName}'.",
                                    "Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Using
                End Using
            Catch ex As Exception
                ' Same error handling as the product import: any failure is shown as a message and
                ' nothing is rethrown.
                MessageBox.Show("Excel packaging import failed: " & ex.Message, "Error",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using


    End Sub

    ''' <summary>
    ''' A fixed-layout mapping dialog with the same public members as ExcelImportDialog5; it lays
    ''' out its rows inline and does no auto-mapping.
    ''' </summary>
    Private Class ExcelImportDialog5Old
        Inherits Form

        ' Exposed controls
        Public ReadOnly CmbSheet As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb1 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb2 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb3 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb4 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb5 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly ChkReplace As New CheckBox() With {
                .Text = "Replace existing rows (instead of append)",
                .AutoSize = True
            }
        Private ReadOnly btnOK As New Button() With {.Text = "Import", .DialogResult = DialogResult.OK}
        Private ReadOnly btnCancel As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

        ' Internal labels we can update
        Private ReadOnly lbl1 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl2 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl3 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl4 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl5 As New Label() With {.AutoSize = True}

        Public Sub New(sheetNames As IEnumerable(Of String),
                   windowTitle As String,
                   label1 As String,
                   label2 As String,
                   label3 As String,
                   label4 As String,
                   label5 As String)
            Me.Text = windowTitle
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(520, 320)

            Dim y As Integer = 15

            ' Sheet
            Me.Controls.Add(New Label() With {.Text = "Sheet:", .Left = 12, .Top = y + 4, .AutoSize = True})
            CmbSheet.SetBounds(160, y, 330, 24)
            Me.Controls.Add(CmbSheet)
            y += 40

            ' Dynamic map rows
            lbl1.Text = label1 : lbl1.Left = 12 : lbl1.Top = y + 4 : Me.Controls.Add(lbl1)
            Cmb1.SetBounds(160, y, 330, 24) : Me.Controls.Add(Cmb1)
            y += 30

            lbl2.Text = label2 : lbl2.Left = 12 : lbl2.Top = y + 4 : Me.Controls.Add(lbl2)
            Cmb2.SetBounds(160, y, 330, 24) : Me.Controls.Add(Cmb2)
            y += 30

            lbl3.Text = label3 : lbl3.Left = 12 : lbl3.Top = y + 4 : Me.Controls.Add(lbl3)
            Cmb3.SetBounds(160, y, 330, 24) : Me.Controls.Add(Cmb3)
            y += 30

            lbl4.Text = label4 : lbl4.Left = 12 : lbl4.Top = y + 4 : Me.Controls.Add(lbl4)
            Cmb4.SetBounds(160, y, 330, 24) : Me.Controls.Add(Cmb4)
            y += 30

            lbl5.Text = label5 : lbl5.Left = 12 : lbl5.Top = y + 4 : Me.Controls.Add(lbl5)
            Cmb5.SetBounds(160, y, 330, 24) : Me.Controls.Add(Cmb5)
            y += 35

            ChkReplace.Left = 160 : ChkReplace.Top = y : Me.Controls.Add(ChkReplace)
            y += 40

            ' OK / Cancel
            btnOK.SetBounds(300, y, 80, 30)
            btnCancel.SetBounds(400, y, 80, 30)
            Me.Controls.AddRange(New Control() {btnOK, btnCancel})
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel

            ' Fill sheets
            CmbSheet.Items.AddRange(sheetNames.Cast(Of Object)().ToArray())
            ' Selecting sheet 0 here happens before any caller can attach a SelectedIndexChanged
            ' handler, so that first selection raises nothing the caller sees.
            If CmbSheet.Items.Count > 0 Then CmbSheet.SelectedIndex = 0
        End Sub

        ''' <summary>
        ''' Fills every combo with the headers followed by "&lt;None&gt;" and selects index 0, so
        ''' each field starts on the first column, or on "&lt;None&gt;" when there are no headers.
        ''' </summary>
        Public Sub LoadHeaders(headers As IEnumerable(Of String))
            For Each cb In {Cmb1, Cmb2, Cmb3, Cmb4, Cmb5}
                cb.Items.Clear()
                cb.Items.AddRange(headers.Cast(Of Object)().ToArray())
                cb.Items.Add(MapNoneText)
                If cb.Items.Count > 0 Then cb.SelectedIndex = 0
            Next
        End Sub

        ''' <summary>
        ''' The text that GetColIndex treats as no column chosen.
        ''' </summary>
        Public Const MapNoneText As String = "<None>"
    End Class

    ''' <summary>
    ''' Mapping dialog used by both imports: a sheet combo, five header combos with caller-given
    ''' labels, a Replace box and Import/Cancel buttons, with header auto-mapping.
    ''' </summary>
    Private Class ExcelImportDialog5
        Inherits Form

        ' Exposed controls
        Public ReadOnly CmbSheet As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb1 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb2 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb3 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb4 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly Cmb5 As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Public ReadOnly ChkReplace As New CheckBox() With {
        .Text = "Replace existing rows (instead of append)",
        .AutoSize = True
    }
        Private ReadOnly btnOK As New Button() With {.Text = "Import", .DialogResult = DialogResult.OK}
        Private ReadOnly btnCancel As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

        Private ReadOnly lbl1 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl2 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl3 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl4 As New Label() With {.AutoSize = True}
        Private ReadOnly lbl5 As New Label() With {.AutoSize = True}

        Public Sub New(sheetNames As IEnumerable(Of String),
                   windowTitle As String,
                   label1 As String,
                   label2 As String,
                   label3 As String,
                   label4 As String,
                   label5 As String)
            Me.Text = windowTitle
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(520, 340) ' a little taller for spacing

            Dim y As Integer = 15

            ' Sheet
            Me.Controls.Add(New Label() With {.Text = "Sheet:", .Left = 12, .Top = y + 4})
            ' Combos sit at x 160 and are 330 wide, so every row lines up beside the labels at x
            ' 12.
            CmbSheet.SetBounds(160, y, 330, 24)
            Me.Controls.Add(CmbSheet)
            y += 40

            ' Mapping rows
            AddRow(label1, lbl1, Cmb1, y)
            AddRow(label2, lbl2, Cmb2, y)
            AddRow(label3, lbl3, Cmb3, y)
            AddRow(label4, lbl4, Cmb4, y)
            AddRow(label5, lbl5, Cmb5, y)

            ' y is 55 before the five rows and 205 after them, so the box sits at 205 and the
            ' buttons at 245, inside the 340-high client area.
            ChkReplace.Left = 160 : ChkReplace.Top = y : Me.Controls.Add(ChkReplace)
            y += 40
            ' OK / Cancel
            btnOK.SetBounds(300, y, 80, 30)
            btnCancel.SetBounds(400, y, 80, 30)
            Me.Controls.AddRange(New Control() {btnOK, btnCancel})
            ' Enter presses Import and Esc presses Cancel; each button's DialogResult closes the
            ' dialog with that result.
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel

            ' Fill sheets
            CmbSheet.Items.AddRange(sheetNames.Cast(Of Object)().ToArray())
            ' This selection happens in the constructor, before either import attaches its
            ' sheet-change handler.
            If CmbSheet.Items.Count > 0 Then CmbSheet.SelectedIndex = 0
        End Sub

        ''' <summary>
        ''' Places one label and combo pair at the current y, then moves y down 30 through ByRef so
        ''' the next row goes below it.
        ''' </summary>
        Private Sub AddRow(label As String, lbl As Label, cb As ComboBox, ByRef y As Integer)
            lbl.Text = label
            lbl.Left = 12 : lbl.Top = y + 4
            Me.Controls.Add(lbl)

            cb.SetBounds(160, y, 330, 24)
            Me.Controls.Add(cb)

            y += 30
        End Sub

        ''' <summary>
        ''' Headers are added first and &lt;None&gt; last, so combo index i is header i. The name
        ''' combo starts on the first column and every other combo on &lt;None&gt; until AutoMap
        ''' finds a match.
        ''' </summary>
        Public Sub LoadHeaders(headers As IEnumerable(Of String))
            For Each cb In {Cmb1, Cmb2, Cmb3, Cmb4, Cmb5}
                cb.Items.Clear()
                cb.Items.AddRange(headers.Cast(Of Object)().ToArray())

                ' Always add None
                cb.Items.Add(MapNoneText)
                ' With no headers the combo holds only "<None>", so Count - 1 is 0 and every
                ' combo, Cmb1 included, selects "<None>".
                If cb.Items.Count > 0 Then cb.SelectedIndex = If(cb Is Cmb1, 0, cb.Items.Count - 1)
            Next

            ' After populating, try to map columns
            AutoMap(headers.ToList())
        End Sub

        ''' <summary>
        ''' Matches fixed keyword lists to the headers, one list per combo; the same lists are used
        ''' whether products or packaging opened the dialog.
        ''' </summary>
        Private Sub AutoMap(hdrs As List(Of String))
            ' Try to match based on likely column names
            TryMap(Cmb1, hdrs, {"product name", "name", "item", "description"})
            TryMap(Cmb2, hdrs, {"product number", "number", "id", "code", "sku"})
            TryMap(Cmb3, hdrs, {"percent", "%", "ratio", "fraction", "yield"})
            TryMap(Cmb4, hdrs, {"value", "price", "unit value", "$/ton", "$ per ton"})
            ' "description" is on both the name and the comment list, so a sheet whose only
            ' matching header is "Description" maps that column to both.
            TryMap(Cmb5, hdrs, {"comment", "note", "remarks", "description"})
        End Sub

        ''' <summary>
        ''' Keyword order wins over column order: for each keyword it tries an exact
        ''' case-insensitive match and then a substring match before the next keyword, and leaves
        ''' the current selection unchanged if nothing matches.
        ''' </summary>
        Private Sub TryMap(cb As ComboBox, hdrs As List(Of String), keywords As IEnumerable(Of String))
            For Each kw In keywords
                ' Try exact match first
                Dim idx = hdrs.FindIndex(Function(h) String.Equals(h, kw, StringComparison.OrdinalIgnoreCase))
                If idx >= 0 Then
                    cb.SelectedIndex = idx
                    Exit Sub
                End If

                ' Try partial (contains keyword)
                idx = hdrs.FindIndex(Function(h) h.ToLower().Contains(kw.ToLower()))
                If idx >= 0 Then
                    cb.SelectedIndex = idx
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Read by GetColIndex in the parent form to recognize a combo left on no column.
        ''' </summary>
        Public Const MapNoneText As String = "<None>"
    End Class

End Class
