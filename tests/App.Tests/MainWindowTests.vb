''' <summary>
''' Drives the main window on the shared UI thread through Ui.Run. Each project is built with
''' StartMain and AddOperation, and its figures are read back from the P&amp;L grid by PnLValue.
''' Each modal dialog or message box is answered ahead of time by Ui.Answer, AnswerMessageBox or
''' AnswerFileDialog, because the click that opens it blocks until it closes. An unanswered dialog
''' hangs until Ui.Run's 60-second timeout. Handlers and fields that are not public are reached by
''' reflection through Invoke and Field. ProjectWithCosts is the common baseline for the P&amp;L
''' tests.
''' </summary>
Public Class MainWindowTests

    Private Shared Function Operations(f As Form1) As String()
        ' Every block, including the fixed Ingredients and Products blocks, must carry a UnitProps
        ' in its Tag, or DirectCast throws.
        Return f.blocks.Select(Function(b) DirectCast(b.Tag, UnitProps).Operation).ToArray()
    End Function

    ''' <summary>A project with one costed block and a product that sells, so the P&L has figures.</summary>
    Private Shared Function ProjectWithCosts() As Form1
        Dim f = StartMain()
        ' A new project holds only Ingredients and Products, and palette operations go in before
        ' Products, so blocks(1) is this Centrifuging unit.
        AddOperation(f, "Centrifuging")
        Dim unit = DirectCast(f.blocks(1).Tag, UnitProps)
        unit.EquipmentCost = 100
        unit.LaborCrew = 1
        ' One product takes 100 % of the output at 2000 per ton. At the volume of 200 set next,
        ' revenue is 200 × 2000 = 400,000, the figure later tests expect.
        f.productProps.ProductLines.Add(New ProductLine With {.ProductName = "Cream", .Percent = 100, .Value = 2000})
        f.showVolume.Value = 200
        Return f
    End Function

    <Fact>
    Public Sub StartShowsPaletteFixedBlocksAndPnL()
        Ui.Run(Sub()
                   ' A licence with only ST must hide the INV and IE tools.
                   Dim f = StartMain("ST")
                   Dim tabs = f.pnlUnitOperations.Controls.OfType(Of TabControl)().Single()
                   Assert.Equal(3, tabs.TabPages.Count)
                   For Each page As TabPage In tabs.TabPages
                       ' Each of the three palette tabs holds its tiles in its first child
                       ' control.
                       Assert.True(page.Controls(0).Controls.Count >= 3)
                   Next
                   Assert.Equal({"Ingredients", "Products"}, Operations(f))
                   ' The last row of the finance grid must be Operating Margin.
                   Assert.Equal("Operating Margin", CStr(f.dgvFinance.Rows(f.dgvFinance.Rows.Count - 1).Cells(0).Value))
                   Assert.False(f.ToolStripINV.Available)
                   Assert.False(f.ToolStripIE.Available)
               End Sub)
    End Sub

    <Fact>
    Public Sub PaletteOperationIsInsertedBeforeProductsAndCosted()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   ' An ingredient must exist before the operations are added, so that Raw
                   ' materials has a cost to show.
                   f.ingredientProps.IngredientLine.Add(New IngredientLine With {.IngredientName = "Milk", .IngredientPercent = 100, .IngredientCost = 3})
                   AddOperation(f, "Mixing")
                   AddOperation(f, "Centrifuging")
                   Assert.Equal({"Ingredients", "Mixing", "Centrifuging", "Products"}, Operations(f))
                   ' Mixing went in first and Centrifuging landed after it, just before Products,
                   ' so blocks(2) is Centrifuging.
                   Dim unit = DirectCast(f.blocks(2).Tag, UnitProps)
                   Assert.Equal(80, unit.MaterialToNext_Percent)
                   Assert.Equal("Cream", unit.Product1_Name)
                   ' 100 t out of an 80 % step needs 125 t in, and Mixing passes 98 %.
                   Assert.Equal(3 * 125 / 0.98, PnLValue(f, "Raw materials"), 2)
               End Sub)
    End Sub

    <Fact>
    Public Sub PropertyGridEditRecalculatesAndImagePickerSetsTheBlockImage()
        Ui.Run(Sub()
                   Dim f = ProjectWithCosts()
                   Dim block = f.blocks(1)
                   ' OnClick is raised directly, because the test never shows the form to receive
                   ' a real click. The click must put the block's UnitProps into the property
                   ' grid.
                   Invoke(block, "OnClick", EventArgs.Empty)
                   Assert.Same(block.Tag, f.propGrid.SelectedObject)
                   Dim unit = DirectCast(block.Tag, UnitProps)
                   ' Baseline profit, taken before the crew changes.
                   Dim profit = PnLValue(f, "Operating Profit")

                   ' Setting the property in code raises no grid event, so the change handler is
                   ' invoked by hand next. A crew of 5 in place of 1 must lower the profit.
                   unit.LaborCrew = 5
                   Dim root = f.propGrid.SelectedGridItem
                   ' Climbs from the selected item to the root so that every property can be
                   ' found.
                   Do While root.Parent IsNot Nothing : root = root.Parent : Loop
                   ' Flattens the two levels under the root, categories and then their properties,
                   ' into one list of property items.
                   Dim items = root.GridItems.Cast(Of GridItem)().SelectMany(Function(c) c.GridItems.Cast(Of GridItem)())
                   Invoke(f, "PropertyGrid_PropertyValueChanged", f.propGrid, New PropertyValueChangedEventArgs(items.First(Function(i) i.Label <> "Path to Block Image"), 1.0))
                   Assert.True(PnLValue(f, "Operating Profit") < profit)

                   ' The image picker returns the chosen file, and the block shows it.
                   Dim picture = IO.Path.Combine(IO.Path.GetTempPath(), "block-picture.png")
                   Using bmp As New Bitmap(7, 5) : bmp.Save(picture) : End Using
                   Dim pathItem = items.First(Function(i) i.Label = "Path to Block Image")
                   ' The editor the grid would open for the image path. It opens a file dialog
                   ' from EditValue.
                   Dim editor = DirectCast(pathItem.PropertyDescriptor.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor)
                   ' The answer is queued before EditValue, because EditValue blocks in the dialog
                   ' until it closes.
                   AnswerFileDialog(picture)
                   unit.ImagePath = CStr(editor.EditValue(Nothing, Nothing, ""))
                   Invoke(f, "PropertyGrid_PropertyValueChanged", f.propGrid, New PropertyValueChangedEventArgs(pathItem, ""))
                   ' The block's image takes the 7 × 5 size of the bitmap saved above, which shows
                   ' the picked file was loaded.
                   Assert.Equal(New Size(7, 5), block.Image.Size)

                   ' A path that is gone falls back to the operation's own icon.
                   block.Image = Nothing
                   ' The name differs from the operation, so the icon can only come from the
                   ' operation.
                   unit.Name = "Premix"
                   unit.ImagePath = "/nowhere/premix.png"
                   Invoke(f, "PropertyGrid_PropertyValueChanged", f.propGrid, New PropertyValueChangedEventArgs(pathItem, ""))
                   Assert.NotNull(block.Image)
               End Sub)
    End Sub

    <Fact>
    Public Sub BlocksMoveUpAndDownAndFixedBlocksAreProtected()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   AddOperation(f, "Mixing")
                   AddOperation(f, "Pasteurizing")
                   ' Selects Pasteurizing so that the toolbar moves act on it.
                   Invoke(f.blocks(2), "OnClick", EventArgs.Empty)
                   f.ToolStripUp.PerformClick()
                   Assert.Equal({"Ingredients", "Pasteurizing", "Mixing", "Products"}, Operations(f))
                   ' A second Up is refused, because the block above is the fixed Ingredients
                   ' block.
                   f.ToolStripUp.PerformClick()
                   Assert.Equal({"Ingredients", "Pasteurizing", "Mixing", "Products"}, Operations(f))
                   f.ToolStripDown.PerformClick()
                   Assert.Equal({"Ingredients", "Mixing", "Pasteurizing", "Products"}, Operations(f))
                   ' A second Down is refused, because Products stays last.
                   f.ToolStripDown.PerformClick()
                   Assert.Equal({"Ingredients", "Mixing", "Pasteurizing", "Products"}, Operations(f))

                   ' Delete removes the block that is still selected, Pasteurizing.
                   f.ToolStripDelete.PerformClick()
                   Assert.Equal({"Ingredients", "Mixing", "Products"}, Operations(f))

                   ' Clicking the Products block opens its products dialog, which is answered by
                   ' closing it.
                   Ui.Answer(Of frmProductsAndPackaging)(Sub(d) d.Close())
                   Invoke(f.blocks(2), "OnClick", EventArgs.Empty)
                   Dim said = AnswerMessageBox()
                   ' Deleting the fixed Products block must only show a message, leaving three
                   ' blocks.
                   Invoke(f, "BtnDelete_Click", Nothing, EventArgs.Empty)
                   Assert.Contains("cannot be deleted", said.Single())
                   Assert.Equal(3, f.blocks.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnnualVolumeRecalculatesAndTheBottleneckCapsIt()
        Ui.Run(Sub()
                   Dim f = ProjectWithCosts()
                   ' 200 t × 2000 per ton. Changing the volume box alone recalculates, and 300 t
                   ' gives 600,000.
                   Assert.Equal(400000, PnLValue(f, "Revenue"))
                   f.showVolume.Value = 300
                   Assert.Equal(600000, PnLValue(f, "Revenue"))

                   ' 200 days x 1 shift x 8 h x 75 % = 1,200 h at 1 t/h: 5,000 t is past the bottleneck.
                   Dim said = AnswerMessageBox(DialogResult.No)
                   ' Answering No must keep the volume capped at the bottleneck, 1200 t, so
                   ' revenue becomes 1200 × 2000 = 2,400,000.
                   f.showVolume.Value = 5000
                   Assert.Contains("Max capacity is 1200 ton", said.Single())
                   Assert.Equal(1200D, f.showVolume.Value)
                   Assert.Equal(2400000, PnLValue(f, "Revenue"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DetailsShowOnFirstClickAndHideOnSecond()
        Ui.Run(Sub()
                   Dim f = ProjectWithCosts()
                   Dim rows = f.dgvFinance.Rows.Count
                   ' The first call adds detail rows to the grid, and the second call removes
                   ' exactly those rows.
                   Invoke(f, "btnDetails_Click")
                   Assert.True(f.dgvFinance.Rows.Count > rows)
                   Invoke(f, "btnDetails_Click")
                   Assert.Equal(rows, f.dgvFinance.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveScenarioAddsAScenarioFromTheCurrentPnL()
        Ui.Run(Sub()
                   Dim f = ProjectWithCosts()
                   ' Scenarios is shared program state that persists between tests, so the check
                   ' is made relative to the current count.
                   Dim count = GlobalVariables.Scenarios.Count
                   AnswerMessageBox()
                   f.ToolStripSaveScenario.PerformClick()
                   Assert.Equal(count + 1, GlobalVariables.Scenarios.Count)
                   ' The new scenario copies the 400,000 revenue of the current P&L.
                   Assert.Equal(400000, GlobalVariables.Scenarios.Last().Revenue)
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsSaveNewAndOpenRoundTripTheProject()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "roundtrip-project.json")
        ' Clears a file left over from an earlier run, so File.Exists proves this run wrote it.
        File.Delete(path)
        Ui.Run(Sub()
                   Dim f = ProjectWithCosts()
                   Ui.Answer(Of frmProcessProps)(Sub(d)
                                                     d.txtProcessName.Text = "Smoothie line"
                                                     d.txtProductName.Text = "Berry powder"
                                                     d.btnOK.PerformClick()
                                                 End Sub)
                   ' OK on the process dialog is followed by a message box, which also needs an
                   ' answer.
                   AnswerMessageBox()
                   f.ToolStripProcess.PerformClick()
                   AnswerFileDialog(path)
                   AnswerMessageBox()
                   f.SaveAsToolStripMenuItem.PerformClick()
                   Assert.True(File.Exists(path))
                   ' After Save As, the window title ends with the chosen path.
                   Assert.EndsWith(path, f.Text)
                   ' Save writes to the file Save As chose.
                   DirectCast(f.blocks(1).Tag, UnitProps).FreeText = "RPM = 6000"
                   ' No file dialog is answered here, so a Save that asked for a path would hang.
                   ' The reopened FreeText at the Open step shows this Save wrote to the path.
                   f.ToolStripSave.PerformClick()

                   AnswerMessageBox(DialogResult.Yes)
                   ' New prompts first, and the prompt is answered Yes. The project must then be
                   ' back to the two fixed blocks with no products.
                   f.NewToolStripMenuItem.PerformClick()
                   Assert.Equal({"Ingredients", "Products"}, Operations(f))
                   Assert.Empty(f.productProps.ProductLines)
                   ' The main window shows the new project, which has no file yet: Save asks for one.
                   Assert.Equal((0.0, 100D), (PnLValue(f, "Revenue"), f.showVolume.Value))
                   Assert.Equal(("Process 1", "Product 1"), (f.showProcessName.Text, f.showProductName.Text))
                   Assert.DoesNotContain(path, f.Text)
                   ' Gives roundtrip-project.new.json beside the first file.
                   Dim newPath = IO.Path.ChangeExtension(path, ".new.json")
                   AnswerFileDialog(newPath)
                   AnswerMessageBox()
                   f.ToolStripSave.PerformClick()
                   Assert.True(File.Exists(newPath))
                   File.Delete(newPath)

                   AnswerFileDialog(path)
                   f.OpenToolStripMenuItem.PerformClick()
                   ' Reopening restores the blocks, notes, volume, names and revenue that were
                   ' saved.
                   Assert.Equal({"Ingredients", "Centrifuging", "Products"}, Operations(f))
                   Assert.Equal("RPM = 6000", DirectCast(f.blocks(1).Tag, UnitProps).FreeText)
                   Assert.Equal(200D, f.showVolume.Value)
                   Assert.Equal(("Smoothie line", "Berry powder"), (f.showProcessName.Text, f.showProductName.Text))
                   Assert.Equal(400000, PnLValue(f, "Revenue"))

                   ' A project whose volume lies outside the volume box's range opens under its own
                   ' path, so Save writes there and leaves the previous file as it was.
                   Dim outside = IO.Path.ChangeExtension(path, ".outside.json")
                   ' Rewrites only the AnnualVolume value in a copy of the saved JSON. The
                   ' original file stays as it was for the comparison below.
                   File.WriteAllText(outside, Text.RegularExpressions.Regex.Replace(File.ReadAllText(path), """AnnualVolume"": [0-9.]+", """AnnualVolume"": 5.0"))
                   Dim before = File.ReadAllText(path)
                   AnswerFileDialog(outside)
                   ' Opening this file shows a message box, which needs an answer.
                   AnswerMessageBox()
                   f.OpenToolStripMenuItem.PerformClick()
                   f.ToolStripSave.PerformClick()
                   ' The first file is unchanged, so Save went to the opened file's own path.
                   Assert.Equal(before, File.ReadAllText(path))
                   File.Delete(outside)
               End Sub)
        ' Deleted outside Ui.Run, so the file is removed even when the UI block fails.
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub ProcessPropertiesDialogWritesBackOnlyOnOK()
        Ui.Run(Sub()
                   Dim f = ProjectWithCosts()
                   Ui.Answer(Of frmProcessProps)(Sub(d)
                                                     d.txtProcessName.Text = "Skimming"
                                                     ' Cancel must leave the process name as it was,
                                                     ' Process 1.
                                                     d.btnCancel.PerformClick()
                                                 End Sub)
                   f.ToolStripProcess.PerformClick()
                   Assert.Equal("Process 1", f.showProcessName.Text)

                   Ui.Answer(Of frmProcessProps)(Sub(d)
                                                     d.txtProcessName.Text = "Skimming"
                                                     d.btnOK.PerformClick()
                                                 End Sub)
                   AnswerMessageBox()
                   f.ToolStripProcess.PerformClick()
                   Assert.Equal("Skimming", f.showProcessName.Text)

                   ' With a decimal comma, OK keeps a fractional rate left unchanged, and a throughput below one typed key by key.
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Try
                       Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                       ' The process settings live in a field that is not public.
                       Dim props = DirectCast(Field(f, "processProps"), ProcessProps)
                       props.LaborRate = 25.5
                       Ui.Answer(Of frmProcessProps)(Sub(d)
                                                         d.txtThroughput.SelectAll()
                                                         ' Replacing the selection one key at a time lets the
                                                         ' box see "0", then "0,", then "0,5", as a user
                                                         ' typing would.
                                                         For Each key In {"0", ",", "5"}
                                                             d.txtThroughput.SelectedText = key
                                                         Next
                                                         d.btnOK.PerformClick()
                                                     End Sub)
                       AnswerMessageBox()
                       f.ToolStripProcess.PerformClick()
                       ' Under de-DE, the untouched rate must still read 25.5 and the typed "0,5"
                       ' must parse as 0.5.
                       Assert.Equal({25.5, 0.5}, {props.LaborRate, props.ProcessThroughput})
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub BlockDesignPresetIsKeptOnlyOnSave()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   Dim props = DirectCast(Field(f, "processProps"), ProcessProps)
                   Ui.Answer(Of frmBFDDesigner)(Sub(d)
                                                    d.btnFinance.PerformClick()
                                                    ' Exit without saving must leave the arrow text at
                                                    ' its default of Both.
                                                    d.btnExit.PerformClick()
                                                End Sub)
                   f.ToolStripBFDDesigner.PerformClick()
                   Assert.Equal("Both", props.BlockArrowText)

                   Ui.Answer(Of frmBFDDesigner)(Sub(d)
                                                    d.btnFinance.PerformClick()
                                                    ' Save & Exit keeps the Finance preset's texts.
                                                    d.btnSaveExit.PerformClick()
                                                End Sub)
                   AnswerMessageBox()
                   f.ToolStripBFDDesigner.PerformClick()
                   Assert.Equal("Ton", props.BlockArrowText)
                   Assert.Equal("Labor Crew", props.BlockLeftText)

                   ' Cost is shown in thousands on its own line as on the combined one.
                   Dim unit As New UnitProps("Mixing", 1) With {.EquipmentCost = 125400}
                   ' 125,400 is shown in thousands, ending in $125k.
                   Assert.EndsWith("$125k", CStr(Invoke(f, "GetUnitPropValue", "Equipment Cost", unit)))
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   f.AboutTEANevigatorToolStripMenuItem.PerformClick()
                   Dim about = Application.OpenForms.OfType(Of frmAbout)().Single()
                   Assert.StartsWith("Version ", about.lblVersion.Text)
                   ' Each frame frees the one it replaces, and closing stops the animation.
                   Invoke(about, "Timer1_Tick", about, EventArgs.Empty)
                   Dim frame = about.PictureBox1.Image
                   Invoke(about, "Timer1_Tick", about, EventArgs.Empty)
                   Assert.Throws(Of ArgumentException)(Function() frame.Width)
                   ' Timer1 is a WithEvents field, and VB stores it in a hidden field named
                   ' _Timer1.
                   Dim timer = CType(Field(about, "_Timer1"), System.Windows.Forms.Timer)
                   about.Close()
                   Assert.False(timer.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksAndCancelKeepsTheWindow()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
                   Dim said = AnswerMessageBox(DialogResult.Cancel)
                   Invoke(f, "Form1_FormClosing", f, closing)
                   ' Cancel on the save prompt must set Cancel and keep the window open.
                   Assert.Contains("Save your changes", said.Single())
                   Assert.True(closing.Cancel)

                   closing = New FormClosingEventArgs(CloseReason.UserClosing, False)
                   ' No closes without saving.
                   AnswerMessageBox(DialogResult.No)
                   Invoke(f, "Form1_FormClosing", f, closing)
                   Assert.False(closing.Cancel)

                   ' Yes, then a cancelled Save As, keeps the window.
                   closing = New FormClosingEventArgs(CloseReason.UserClosing, False)
                   AnswerMessageBox(DialogResult.Yes)
                   ' Mono's own file dialog form is matched by its type name and closed with its
                   ' Cancel button.
                   Ui.Answer(Of Form)(Sub(d) d.CancelButton.PerformClick(), "DialogForm")
                   Invoke(f, "Form1_FormClosing", f, closing)
                   Assert.True(closing.Cancel)
               End Sub)
    End Sub

    <Fact>
    Public Sub WithoutALicenceFileTheWindowSaysSoAndCloses()
        Ui.Run(Sub()
                   ' ForceExitDueToLicense is shared static state, so it is cleared before the
                   ' test and again at its end.
                   LicenseManagerSimple.ForceExitDueToLicense = False
                   ' Setting the default instance to Nothing makes the next read of My.Forms
                   ' create a fresh Form1.
                   My.MyProject.Forms.Form1 = Nothing
                   Dim f = My.MyProject.Forms.Form1
                   ' The message box is answered before Show, because loading without a licence
                   ' file shows it modally.
                   Dim said = AnswerMessageBox()
                   f.Show()
                   ' Lets queued window messages run after Show, so the test sees whether the form
                   ' has hidden.
                   Application.DoEvents()
                   Assert.Contains("License file not found", said.Single())
                   Assert.True(LicenseManagerSimple.ForceExitDueToLicense)
                   ' The palette must not be built when the licence is missing, and the window
                   ' must end up hidden.
                   Assert.Empty(f.pnlUnitOperations.Controls)
                   Assert.False(f.Visible)
                   LicenseManagerSimple.ForceExitDueToLicense = False
               End Sub)
    End Sub
End Class
