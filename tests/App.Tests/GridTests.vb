Imports ClosedXML.Excel

''' <summary>Workbooks, imports and the equipment comparison for the grid and AI tests.</summary>
Public Module Dialogs
    ''' <summary>Writes a one-sheet workbook: a header row, then data rows.</summary>
    Public Function Workbook(ParamArray rows()() As Object) As String
        ' Each call writes a new GUID-named file in the temp folder and returns its path; nothing
        ' here deletes the file.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
        Using wb As New XLWorkbook()
            Dim ws = wb.AddWorksheet("Sheet1")
            ' Rows may differ in length, and each fills only as many cells as it has. Array index
            ' 0 becomes sheet row 1, the header.
            For r = 0 To rows.Length - 1
                For c = 0 To rows(r).Length - 1
                    ' FromObject keeps a number as a number and text as text, so "30%" reaches the
                    ' sheet as a string while 2.5 is numeric.
                    ws.Cell(r + 1, c + 1).Value = XLCellValue.FromObject(rows(r)(c))
                Next
            Next
            wb.SaveAs(path)
        End Using
        Return path
    End Function

    ''' <summary>Imports a workbook through an import button and its column-mapping dialog.</summary>
    Public Sub Import(button As Button, dialogName As String, path As String)
        ' All three answers are set up before the button click that starts the import: the file
        ' dialog, the named mapping dialog accepted with the mapping it offers, and a message box.
        AnswerFileDialog(path)
        Answer(Of Form)(Sub(d) d.AcceptButton.PerformClick(), dialogName)
        AnswerMessageBox()
        button.PerformClick()
    End Sub

    ''' <summary>Adds a product and two unit operations, and opens the equipment comparison as the toolbar does.</summary>
    Public Sub WithEquipmentComparison(f As Form1, handler As Action(Of frmAnalyzeEquipment))
        ' The product list is replaced outright, and Mixing and Pasteurizing become the blocks the
        ' comparison offers.
        f.productProps.ProductLines = New List(Of ProductLine) From {New ProductLine With {.ProductName = "Bread", .Percent = 100, .Value = 10}}
        AddOperation(f, "Mixing")
        AddOperation(f, "Pasteurizing")
        ' The handler is registered before the toolbar click, and it runs with the comparison
        ' dialog that the click opens.
        Answer(Of frmAnalyzeEquipment)(handler)
        f.ToolStripEquipment.PerformClick()
    End Sub

    ''' <summary>Types a line into a grid's new-row line as a user does: a cell, Tab, the next cell, ..., Enter.</summary>
    Public Sub TypeLine(g As DataGridView, ParamArray cells() As String)
        ' Typing starts in column 0 of the grid's new-row line, which becomes a real row once it
        ' is edited.
        g.CurrentCell = g(0, g.NewRowIndex)
        For i = 0 To cells.Length - 1
            ' From the second value on, the grid's own Tab handling moves to the next cell, as a
            ' keyboard would.
            If i > 0 Then Invoke(g, "ProcessTabKey", Keys.Tab)
            ' BeginEdit(True) selects the cell's text, so setting Text replaces it rather than
            ' adding to it.
            g.BeginEdit(True)
            g.EditingControl.Text = cells(i)
            ' Marking the cell dirty makes the grid treat the text as an edit to commit when the
            ' cell is left.
            g.NotifyCurrentCellDirty(True)
        Next
        ' Enter commits the last cell and the line.
        Invoke(g, "ProcessEnterKey", Keys.Enter)
    End Sub

    ''' <summary>Selects a whole line and deletes it from the grid's context menu (right-click), answering Yes.</summary>
    Public Sub DeleteLine(g As DataGridView, row As Integer)
        ' Clearing the selection first makes the given row the only one selected, so the delete
        ' removes just that line.
        g.ClearSelection()
        g.Rows(row).Selected = True
        ' A right-click reaches the grid as this message, which opens its menu.
        Invoke(g, "WndProc", Message.Create(g.Handle, &H7B, g.Handle, IntPtr.Zero))
        ' The Yes answer is set up before the menu item at index 0 is clicked.
        AnswerMessageBox(DialogResult.Yes)
        g.ContextMenuStrip.Items(0).PerformClick()
    End Sub

    ''' <summary>Lets the windows run until done says so, for at most 30 seconds.</summary>
    Public Sub PumpUntil(done As Func(Of Boolean))
        ' When the deadline passes, the loop ends without an error, and the caller's own asserts
        ' then fail.
        Dim deadline = Now.AddSeconds(30)
        Do Until done() OrElse Now > deadline
            ' DoEvents handles what is queued for the windows while waiting; the 10 ms sleep keeps
            ' the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module

Public Class GridTests

    <Fact>
    Public Sub IngredientsDialogShowsTheLinesAndOkReachesTheProjectAndPnL()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' One Flour line at 100% and 100 a ton. COGS is read before the dialog so the
                   ' effect of the new cost can be checked.
                   f.ingredientProps.IngredientLine = New List(Of IngredientLine) From {New IngredientLine With {.IngredientName = "Flour", .IngredientPercent = 100, .IngredientCost = 100}}
                   Dim cogsBefore = GlobalVariables.COGS
                   Dim shown As Object = Nothing
                   ' The dialog's answer is registered first; clicking block 0 further down is
                   ' what opens the dialog.
                   Answer(Of frmIngredients)(Sub(d)
                                                 Dim g = d.IngredientsGrid
                                                 shown = g.Rows(0).Cells("clmIngredientName").Value
                                                 ' The Value is set directly, without typing, and OK
                                                 ' must still store 300.
                                                 g.Rows(0).Cells("clmCost").Value = 300.0
                                                 AnswerMessageBox()
                                                 d.btnOK.PerformClick()
                                             End Sub)
                   Invoke(f, "Block_Click", f.blocks(0), EventArgs.Empty)
                   Assert.Equal("Flour", shown)
                   Assert.Equal(300, f.ingredientProps.IngredientLine.Single().IngredientCost)
                   ' Tripling the only ingredient's cost must raise COGS.
                   Assert.True(GlobalVariables.COGS > cogsBefore)
               End Sub)
    End Sub

    <Fact>
    Public Sub IngredientsTypedAndDeletedLinesReachTheProjectAndPnL()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' Without startup losses and cleaning, Raw materials is the ingredient lines alone.
                   Field(f, "processProps").StartupScheduledHours = 0
                   f.ingredientProps.IngredientLine = New List(Of IngredientLine) From {
                       New IngredientLine With {.IngredientName = "Berries", .IngredientPercent = 30, .IngredientCost = 1500},
                       New IngredientLine With {.IngredientName = "Sugar", .IngredientPercent = 10, .IngredientCost = 700}}
                   Dim warning As List(Of String) = Nothing
                   Answer(Of frmIngredients)(Sub(d)
                                                 ' The typed line lands as row 2, after Berries and
                                                 ' Sugar. Its four values go to name, number, percent
                                                 ' and cost.
                                                 TypeLine(d.IngredientsGrid, "Oat base", "ING", "60", "400")
                                                 ' Deleting row 1 removes Sugar, which leaves 30% and
                                                 ' 60%.
                                                 DeleteLine(d.IngredientsGrid, 1)
                                                 ' The message captured here must be the percent
                                                 ' warning, since 30 + 60 = 90, not 100; the next
                                                 ' answer covers a further message.
                                                 warning = AnswerMessageBox()
                                                 AnswerMessageBox()
                                                 d.btnOK.PerformClick()
                                             End Sub)
                   Invoke(f, "Block_Click", f.blocks(0), EventArgs.Empty)
                   Assert.Equal("Material Balance Warning: Total Ingredients Percentages is 90", warning.Single())
                   Dim lines = f.ingredientProps.IngredientLine
                   Assert.Equal({"Berries", "Oat base"}, lines.Select(Function(l) l.IngredientName))
                   ' The tuple compares the added line's three typed fields together. In the check
                   ' that follows, 30 × 1,500 = 45,000 plus 60 × 400 = 24,000 gives 69,000, to 2
                   ' decimal places.
                   Assert.Equal(("ING", 60.0, 400.0), (lines(1).IngredientNumber, lines(1).IngredientPercent, lines(1).IngredientCost))
                   ' 100 t: 30% at $1,500 a ton and 60% at $400 a ton.
                   Assert.Equal(30 * 1500 + 60 * 400, PnLValue(f, "Raw materials"), 2)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductsAndPackagingTypedAndDeletedLinesReachTheProjectAndPnL()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' Bread is at 70% and Cake at 20% to begin; after the edits below, Bread and
                   ' Rolls make 70 + 30 = 100%.
                   f.productProps.ProductLines = New List(Of ProductLine) From {
                       New ProductLine With {.ProductName = "Bread", .Percent = 70, .Value = 10},
                       New ProductLine With {.ProductName = "Cake", .Percent = 20, .Value = 30}}
                   f.packagingProps.PackagingLines = New List(Of PackagingLine) From {New PackagingLine With {.PackagingName = "Carton", .PackagingUsage = 1, .PackagingCost = 600}}
                   Answer(Of frmProductsAndPackaging)(Sub(d)
                                                          ' The typed values fill name, number, percent, value
                                                          ' and comment, in that column order.
                                                          TypeLine(d.ProductsGrid, "Rolls", "R1", "30", "4", "fresh")
                                                          ' Row 1 is Cake.
                                                          DeleteLine(d.ProductsGrid, 1)
                                                          TypeLine(d.PackagingGrid, "Tray", "T1", "2", "3", "")
                                                          ' Row 0 is Carton, so only the typed Tray is left.
                                                          DeleteLine(d.PackagingGrid, 0)
                                                          AnswerMessageBox()
                                                          d.btnOK.PerformClick()
                                                      End Sub)
                   ' Clicking the last block opens the products and packaging dialog answered
                   ' above.
                   Invoke(f, "Block_Click", f.blocks.Last(), EventArgs.Empty)
                   Dim products = f.productProps.ProductLines, packaging = f.packagingProps.PackagingLines
                   Assert.Equal({"Bread", "Rolls"}, products.Select(Function(l) l.ProductName))
                   Assert.Equal(("R1", 30.0, 4.0, "fresh"), (products(1).ProductNumber, products(1).Percent, products(1).Value, products(1).Comment))
                   Assert.Equal({"Tray"}, packaging.Select(Function(l) l.PackagingName))
                   ' The packaging line carries the typed number, usage and cost. In the check
                   ' after it, revenue is 700 + 120 = 820 and packaging is 2 × 3 × 100 = 600.
                   Assert.Equal(("T1", 2.0, 3.0), (packaging(0).PackagingNumber, packaging(0).PackagingUsage, packaging(0).PackagingCost))
                   ' 100 t: 70% at $10 and 30% at $4 a ton; 2 trays at $3 a ton.
                   Assert.Equal((70 * 10 + 30 * 4, 2 * 3 * 100), (PnLValue(f, "Revenue"), PnLValue(f, "Packaging Materials")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductsValueCellLeftWithoutTypingKeepsItsValue()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   f.productProps.ProductLines = New List(Of ProductLine) From {New ProductLine With {.ProductName = "Smoothie", .Percent = 100, .Value = 4000}}
                   Answer(Of frmProductsAndPackaging)(Sub(d)
                                                          Dim g = d.ProductsGrid
                                                          ' Editing starts on the Value cell, and Tab leaves
                                                          ' it with the text untouched.
                                                          g.CurrentCell = g("clmValue", 0)
                                                          g.BeginEdit(True)
                                                          ' This collects any message box shown on leaving the
                                                          ' cell, and none is allowed.
                                                          Dim invalid = AnswerMessageBox()
                                                          Invoke(g, "ProcessTabKey", Keys.Tab)
                                                          Assert.Empty(invalid)
                                                          ' The current cell must have moved on to the comment
                                                          ' column, so leaving the cell was not blocked.
                                                          Assert.Equal("clmComment", g.CurrentCell.OwningColumn.Name)
                                                          d.btnOK.PerformClick()
                                                      End Sub)
                   Invoke(f, "Block_Click", f.blocks.Last(), EventArgs.Empty)
                   Assert.Equal(("Smoothie", 4000.0), (f.productProps.ProductLines.Single().ProductName, f.productProps.ProductLines.Single().Value))
               End Sub)
    End Sub

    <Fact>
    Public Sub IngredientsOkAfterAnInvalidCostStoresTheLineWithoutIt()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' The ingredient list starts empty, so the typed line is the only one.
                   f.ingredientProps.IngredientLine = New List(Of IngredientLine)
                   Dim warnings As New List(Of List(Of String))
                   Answer(Of frmIngredients)(Sub(d)
                                                 ' Five answers are set up in advance because the
                                                 ' test does not fix how many messages the bad cost
                                                 ' and OK bring. Only the presence of the
                                                 ' invalid-input text is checked.
                                                 For i = 1 To 5 : warnings.Add(AnswerMessageBox()) : Next
                                                 TypeLine(d.IngredientsGrid, "Oat base", "ING", "100", "abc")
                                                 d.btnOK.PerformClick()
                                             End Sub)
                   Invoke(f, "Block_Click", f.blocks(0), EventArgs.Empty)
                   Assert.Contains("Invalid Input: Please enter a valid numeric value.", warnings.SelectMany(Function(w) w))
                   Dim line = f.ingredientProps.IngredientLine.Single()
                   ' The line is kept with its other values, and its cost is 0.
                   Assert.Equal(("Oat base", "ING", 100.0, 0.0), (line.IngredientName, line.IngredientNumber, line.IngredientPercent, line.IngredientCost))
               End Sub)
    End Sub

    <Fact>
    Public Sub IngredientsImportFromExcelAddsLines()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' A header plus three lines, with the percent given as 1, as 25 and as the text
                   ' "30%".
                   Dim path = Workbook({"Name", "Percent", "Cost"}, {"Sugar", 1, 2.5}, {"Salt", 25, 1}, {"Oil", "30%", 3})
                   Answer(Of frmIngredients)(Sub(dlg)
                                                 ' "ExcelImportDialog" is the form name of the
                                                 ' mapping dialog this import shows.
                                                 Import(dlg.btnImportExcel, "ExcelImportDialog", path)
                                                 ' The percents total 155, so OK warns before it confirms.
                                                 Answer(Of Form)(Sub(m)
                                                                     AnswerMessageBox()
                                                                     ' Setting DialogResult closes the warning window
                                                                     ' with OK, which confirms the lines.
                                                                     m.DialogResult = DialogResult.OK
                                                                 End Sub, "MessageBoxForm")
                                                 dlg.btnOK.PerformClick()
                                             End Sub)
                   Invoke(f, "Block_Click", f.blocks(0), EventArgs.Empty)
                   Dim line = f.ingredientProps.IngredientLine.First()
                   Assert.Equal("Sugar", line.IngredientName)
                   ' Sugar's 1 is taken as a fraction: 1 × 100 = 100. The three lines then total
                   ' 100 + 25 + 30 = 155.
                   Assert.Equal(100, line.IngredientPercent)
                   ' A fraction is scaled to percent; whole percents and "30%" are kept.
                   Assert.Equal({100.0, 25.0, 30.0}, f.ingredientProps.IngredientLine.Select(Function(l) l.IngredientPercent))
                   Assert.Equal(2.5, line.IngredientCost)
                   ' The sheet has no number or comment column, so those fields stay unmapped.
                   Assert.Equal({"", ""}, {line.IngredientNumber & "", line.IngredientComment & ""})
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductsDialogShowsBothGridsAndOkReachesTheProjectAndPnL()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   f.productProps.ProductLines = New List(Of ProductLine) From {New ProductLine With {.ProductName = "Bread", .Percent = 100, .Value = 10}}
                   f.packagingProps.PackagingLines = New List(Of PackagingLine) From {New PackagingLine With {.PackagingName = "Bag", .PackagingUsage = 1, .PackagingCost = 1}}
                   ' Revenue and COGS are read before the edits so they can be compared
                   ' afterwards.
                   Dim revenue = GlobalVariables.Revenue, cogsBefore = GlobalVariables.COGS
                   Dim shown As New List(Of Object)
                   Answer(Of frmProductsAndPackaging)(Sub(dlg)
                                                          shown.Add(dlg.ProductsGrid.Rows(0).Cells("clmProductName").Value)
                                                          shown.Add(dlg.PackagingGrid.Rows(0).Cells("clmPackagingName").Value)
                                                          ' Value doubles from 10 to 20 and the bag's cost
                                                          ' rises from 1 to 5, so both revenue and COGS must
                                                          ' grow.
                                                          dlg.ProductsGrid.Rows(0).Cells("clmValue").Value = 20.0
                                                          dlg.PackagingGrid.Rows(0).Cells("clmPackagingCost").Value = 5.0
                                                          AnswerMessageBox()
                                                          dlg.btnOK.PerformClick()
                                                      End Sub)
                   Invoke(f, "Block_Click", f.blocks.Last(), EventArgs.Empty)
                   Assert.Equal({"Bread", "Bag"}, shown)
                   Assert.Equal(20, f.productProps.ProductLines.Single().Value)
                   Assert.Equal(5, f.packagingProps.PackagingLines.Single().PackagingCost)
                   Assert.True(GlobalVariables.Revenue > revenue)
                   Assert.True(GlobalVariables.COGS > cogsBefore)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProductsAndPackagingImportFromExcelAddLines()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' The products map by their headers. The packaging sheet has only Name and
                   ' Price, which must land in name and cost.
                   Dim products = Workbook({"Product Name", "Percent", "Value"}, {"Bread", 1, 10}, {"Roll", 25, 5}, {"Bun", "30%", 5})
                   Dim packaging = Workbook({"Name", "Price"}, {"Box", 1.5})
                   Answer(Of frmProductsAndPackaging)(Sub(dlg)
                                                          ' Each Import sets up its own answers before its
                                                          ' button click, so the packaging import starts only
                                                          ' after the products import is done.
                                                          Import(dlg.btnLoadProductsFromExcel, "ExcelImportDialog5", products)
                                                          Import(dlg.btnLoadPackagingFromExcel, "ExcelImportDialog5", packaging)
                                                          ' The percents total 155, so OK warns before it confirms.
                                                          Answer(Of Form)(Sub(m)
                                                                              AnswerMessageBox()
                                                                              m.DialogResult = DialogResult.OK
                                                                          End Sub, "MessageBoxForm")
                                                          dlg.btnOK.PerformClick()
                                                      End Sub)
                   Invoke(f, "Block_Click", f.blocks.Last(), EventArgs.Empty)
                   Assert.Equal({"Bread", "Roll", "Bun"}, f.productProps.ProductLines.Select(Function(p) p.ProductName))
                   ' The 1 becomes 100, while 25 and "30%" become 25 and 30.
                   Assert.Equal({100.0, 25.0, 30.0}, f.productProps.ProductLines.Select(Function(p) p.Percent))
                   Assert.Equal(10, f.productProps.ProductLines(0).Value)
                   Assert.Equal({"", ""}, {f.productProps.ProductLines(0).ProductNumber & "", f.productProps.ProductLines(0).Comment & ""})
                   Assert.Equal({"Box"}, f.packagingProps.PackagingLines.Select(Function(p) p.PackagingName))
                   Assert.Equal(1.5, f.packagingProps.PackagingLines(0).PackagingCost)
                   ' With no number column, the packaging number stays unset.
                   Assert.Equal("", f.packagingProps.PackagingLines(0).PackagingNumber & "")
               End Sub)
    End Sub
    <Fact>
    Public Sub EquipmentAlternativesSurviveABlockChangeSwapAndSaveToTheProject()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   Dim seen As New List(Of String), alt1 As String() = Nothing
                   ' GetTempFileName creates an empty file, and the private currentFilePath is
                   ' pointed at it so the save has a file to write to.
                   Dim project = IO.Path.GetTempFileName()
                   f.GetType().GetField("currentFilePath", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, project)
                   Dim profit As Double
                   WithEquipmentComparison(f, Sub(d)
                                                  ' Operating profit before any change, read once the
                                                  ' comparison is open.
                                                  profit = PnLValue(f, "Operating Profit")
                                                  d.cboBlocks.SelectedIndex = 0
                                                  ' Alt 1 shows the block's own type and cost, which
                                                  ' are kept to check the swap.
                                                  alt1 = {d.txtType1.Text, d.txtCost1.Text}
                                                  d.txtMake2.Text = "Acme" : d.txtType2.Text = "Drum" : d.txtCost2.Text = "5000"
                                                  d.cboBlocks.SelectedIndex = 1
                                                  ' Block 1 shows an empty Alt 2 make, so alternatives
                                                  ' are held per block.
                                                  seen.Add(d.txtMake2.Text)
                                                  d.cboBlocks.SelectedIndex = 0
                                                  ' Back on block 0, the typed Alt 2 is still there.
                                                  seen.Add(d.txtMake2.Text)
                                                  AnswerMessageBox()
                                                  ' The swap exchanges Alt 1 and Alt 2: Make1 becomes
                                                  ' Acme, Type1 becomes Drum, and Type2 takes the old
                                                  ' Alt 1 type.
                                                  d.SwapWithAlt2ToolStripMenuItem.PerformClick()
                                                  seen.AddRange({d.txtMake1.Text, d.txtType1.Text, d.txtType2.Text})
                                                  ' The swapped Alt 1 is kept through a change of block, and saved from another block.
                                                  d.cboBlocks.SelectedIndex = 1 : d.cboBlocks.SelectedIndex = 0
                                                  seen.Add(d.txtMake1.Text)
                                                  d.cboBlocks.SelectedIndex = 1
                                                  AnswerMessageBox()
                                                  ' The save runs with block 1 selected, yet block 0's
                                                  ' swapped values must be stored.
                                                  d.ToolStripCloseSave.PerformClick()
                                              End Sub)
                   Assert.Equal({"", "Acme", "Acme", "Drum", alt1(0), "Acme"}, seen)
                   Dim alt = DirectCast(Field(f, "equipmentAltProps"), EquipmentAltProps).EquipmentAltLine.Single()
                   ' After the swap, the old Alt 1 is the only saved alternative, on block "2",
                   ' with its type and cost.
                   Assert.Equal({"2", alt1(0), alt1(1)}, {alt.Block, alt.Type, alt.Cost})
                   Dim unit = DirectCast(f.blocks(1).Tag, UnitProps)
                   ' The unit itself now carries Acme's make and the 5,000 cost.
                   Assert.Equal(("Acme", 5000.0), (unit.EquipmentMake, unit.EquipmentCost))
                   ' For the profit check below, an old Alt 1 cost of 20,000 would cut yearly
                   ' depreciation by (20,000 − 5,000) / 10 = 1,500, raising profit by 1,500.
                   Assert.Contains("Acme", File.ReadAllText(project))
                   ' The main window's P&L follows: one unit, depreciated over 10 years.
                   Assert.Equal(profit + (CDbl(alt1(1)) - 5000) / 10, PnLValue(f, "Operating Profit"), 2)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculateTakesTheFullPowerOfAlt1()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   Dim running As String = Nothing, volume As String = Nothing
                   WithEquipmentComparison(f, Sub(d)
                                                  Dim unit = DirectCast(f.blocks(1).Tag, UnitProps)
                                                  ' At 1,500 kW and 1 ton/hr, each ton takes an hour,
                                                  ' which is 1,500 kWh a ton.
                                                  unit.EquipmentEnergy = 1500 : unit.EquipmentThroughput = 1
                                                  ' Zero crew, maintenance and footprint leave energy
                                                  ' as the only running expense.
                                                  unit.LaborCrew = 0 : unit.EquipmentMaintenance = 0 : unit.EquipmentFootprint = 0
                                                  d.cboBlocks.SelectedIndex = 0
                                                  d.ToolStripCalc.PerformClick()
                                                  ' In row 4, column 0 holds the volume and the named
                                                  ' column holds Alt 1's running expenses, both read
                                                  ' as text.
                                                  volume = CStr(d.dgvSensitivity.Rows(4).Cells(0).Value)
                                                  running = CStr(d.dgvSensitivity.Rows(4).Cells("Alt 1 Running Expenses ($)").Value)
                                                  d.ToolStripCloseNoSave.PerformClick()
                                              End Sub)
                   Dim kWhCost = DirectCast(Field(f, "processProps"), ProcessProps).KWHrCost
                   ' The expected value is 1,500 × volume × kWh price, with thousands separators
                   ' and no decimals; for example, 2 tons at 0.10 a kWh gives "300".
                   Assert.Equal((1500 * Val(volume) * kWhCost).ToString("#,#"), running)
               End Sub)
    End Sub
End Class
