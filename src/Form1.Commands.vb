Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Ingredients As Double
    Public packagingProps As PackagingProps    ' Store packaging info
    Private equipmentAltProps As EquipmentAltProps 'Store the information in Alternative Equipment
    Private currentFilePath As String

    Friend WithEvents ToolStriplblStatus As ToolStripLabel
    Friend WithEvents showProcessName As TextBox
    Friend WithEvents showProductName As TextBox
    Friend WithEvents dgvFinance As DataGridView
    Friend WithEvents ToolStripSaveScenario As ToolStripButton

#Region "Block Diagram"

    ''' <summary>
    ''' Keeps the block list ordered with Ingredients at index 0 and Products at the last index,
    ''' creating either block if it is missing. Ingredients is placed first so that the Products
    ''' index is looked up only after any insert at 0 has shifted the list. The steps, the layout
    ''' and the canvas size are refreshed only after both blocks are in place.
    ''' </summary>
    Private Sub EnsureFixedBlocks()
        ' --- Ingredients block: always first ---
        Dim ingIndex = FindBlockIndexByOperation(IngredientsOperation)
        If ingIndex = -1 Then
            ' Not found: create and insert at index 0
            Dim ingPic = CreateBlock(IngredientsOperation, 1)
            pnlDiagramCanvas.Controls.Add(ingPic)
            blocks.Insert(0, ingPic)
        ElseIf ingIndex <> 0 Then
            ' Found but not at 0: move to index 0
            Dim ingPic = blocks(ingIndex)
            blocks.RemoveAt(ingIndex)
            blocks.Insert(0, ingPic)
        End If

        ' --- Products block: always last ---
        Dim prodIndex = FindBlockIndexByOperation(ProductsOperation)
        If prodIndex = -1 Then
            ' Not found: create and add to end
            Dim prodPic = CreateBlock(ProductsOperation, blocks.Count + 1)
            pnlDiagramCanvas.Controls.Add(prodPic)
            blocks.Add(prodPic)
        ElseIf prodIndex <> blocks.Count - 1 Then
            ' Found but not at last: move to last
            Dim prodPic = blocks(prodIndex)
            blocks.RemoveAt(prodIndex)
            blocks.Add(prodPic)
        End If

        UpdateUnitSteps()
        RepositionBlocks()
        EnsureCanvasMinSize()
    End Sub

    Private Sub NewMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click, ToolStripNew.Click
        If MessageBox.Show("Are you sure you want to clear the diagram and start a new project?", "Confirm New", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
            Exit Sub
        End If

        ' Remove all block pictureboxes from the canvas
        selectedBlock = Nothing
        propGrid.SelectedObject = Nothing

        For Each block In blocks
            pnlDiagramCanvas.Controls.Remove(block)
        Next
        blocks.Clear()

        '    Reset core forms to default state
        processProps = New ProcessProps
        ingredientProps = New IngredientProps
        frmIngredients.IngredientsGrid.Rows.Clear()
        packagingProps = New PackagingProps
        frmProductsAndPackaging.PackagingGrid.Rows.Clear()
        equipmentAltProps = New EquipmentAltProps
        frmAnalyzeEquipment.dgvEquipmentAlternatives.Rows.Clear()
        productProps = New ProductProps
        frmProductsAndPackaging.ProductsGrid.Rows.Clear()

        'update the clear object
        pnlDiagramCanvas.Invalidate()
        pnlDiagramCanvas.Invalidate() ' Extra refresh to ensure UI is updated
        EnsureCanvasMinSize()
        ' The list is empty at this point, so this creates new Ingredients and Products blocks.
        EnsureFixedBlocks()

        ' The P&L is recalculated from the default volume of the new ProcessProps.
        showProcessName.Text = processProps.ProcessName
        showProductName.Text = processProps.ProdName
        showVolume.Value = processProps.AnnualVolume
        CalculateMassBalanceAndPnL(processProps.AnnualVolume)
        UpdateFinanceGrid(processProps.AnnualVolume)
        ' The new project has no file yet, so Save asks for one.
        currentFilePath = Nothing
        Me.Text = $"TEA Navigator v{Application.ProductVersion} - Block Diagram | Finance | TEA Modeling - License for: {LicenseUserName}  {currentFilePath}"
        ' The scenario button stays disabled until something enables it again.
        ToolStripSaveScenario.Enabled = False

    End Sub

    Private Sub MenuOpen_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click, ToolStripOpen.Click
        ' Runs whether or not a file was loaded. When the dialog is cancelled, the current project
        ' is still checked and recalculated.
        OpenFile()
        ' Ingredients and Products block insurance
        EnsureFixedBlocks()

        ' Optionally, check for warning conditions
        Dim warnings = CheckMaterialBalanceWarnings()
        If warnings.Count > 0 Then
            MessageBox.Show(String.Join(Environment.NewLine, warnings), "Material Balance Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Pass the annual volume to the finance calculation function
        CalculateMassBalanceAndPnL(processProps.AnnualVolume)

        ' Update the finance grid
        UpdateFinanceGrid(processProps.AnnualVolume)
    End Sub

    Private Sub OpenFile()
        Using ofd As New OpenFileDialog() With {
                .Filter = "JSON Files (*.json)|*.json|All Files (*.*)|*.*",
                .Title = "Open Project File"
            }
            If ofd.ShowDialog() = DialogResult.OK Then
                Try
                    Dim json = System.IO.File.ReadAllText(ofd.FileName)
                    Dim project = JsonConvert.DeserializeObject(Of ProjectFile)(json)

                    ' Basic validation
                    If project Is Nothing OrElse project.Blocks Is Nothing OrElse project.Blocks.Count = 0 Then
                        MessageBox.Show("No valid project data found.", "Open", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    ' --- Load data into globals ---
                    processProps = If(project.Process, New ProcessProps()) ' protect against null
                    ingredientProps = If(project.Ingredients, New IngredientProps())
                    packagingProps = If(project.Packaging, New PackagingProps())
                    productProps = If(project.ProductMatrix, New ProductProps())
                    equipmentAltProps = If(project.EquipmentAlts, New EquipmentAltProps())

                    ' --- Clear and rebuild the canvas/blocks ---
                    ' The old blocks and their file images are released; cached icons are shared.
                    For Each b In blocks
                        If b.Image IsNot Nothing AndAlso Not iconCache.ContainsValue(b.Image) Then b.Image.Dispose()
                        b.Dispose()
                    Next
                    pnlDiagramCanvas.Controls.Clear()
                    blocks.Clear()
                    For Each unitProp In project.Blocks
                        Dim pic As New PictureBox() With {
                            .Size = New Drawing.Size(BlockWidth, TopMargin),
                            .BackColor = Color.LightBlue,
                            .BorderStyle = BorderStyle.FixedSingle,
                            .SizeMode = PictureBoxSizeMode.Normal,
                            .Cursor = Cursors.Hand,
                            .Image = LoadIcon(unitProp.Operation),
                            .Tag = unitProp
                        }
                        ' Always set unique size for Ingredients/Products
                        If unitProp.Operation = IngredientsOperation Or unitProp.Operation = ProductsOperation Then
                            pic.Size = New Drawing.Size(BlockWidth, BlockWidth - 40)
                        End If

                        ' An image file that still exists at the saved path replaces the icon set in
                        ' the initializer. Otherwise the icon for the operation is used.
                        If Not String.IsNullOrEmpty(unitProp.ImagePath) AndAlso System.IO.File.Exists(unitProp.ImagePath) Then
                            pic.Image = Drawing.Image.FromFile(unitProp.ImagePath)
                        Else
                            pic.Image = LoadIcon(unitProp.Operation)
                        End If

                        AddHandler pic.Click, AddressOf Block_Click
                        AddHandler pic.Paint, AddressOf Block_Paint

                        pnlDiagramCanvas.Controls.Add(pic)
                        blocks.Add(pic)
                    Next

                    ' --- Redraw arrows, update steps, etc ---
                    RepositionBlocks()
                    UpdateUnitSteps()
                    EnsureCanvasMinSize()
                    pnlDiagramCanvas.Invalidate()

                    ' --- Update UI controls ---
                    showProcessName.Text = processProps.ProcessName
                    showProductName.Text = processProps.ProdName
                    ' The path is set before the title is built, because the title shows it.
                    currentFilePath = ofd.FileName
                    Me.Text = $"TEA Navigator v{Application.ProductVersion} - Block Diagram | Finance | TEA Modeling - License for: {LicenseUserName}  {currentFilePath}"
                    ' NumericUpDown throws if the value is outside its Minimum..Maximum range. The
                    ' Catch below then reports it; the loaded project already has its own path.
                    showVolume.Value = processProps.AnnualVolume

                Catch ex As Exception
                    MessageBox.Show("Error opening file: " & ex.Message, "Open", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub MenuSave_Click() Handles SaveToolStripMenuItem.Click, ToolStripSave.Click
        SaveProject()
    End Sub

    Private Function SaveProject() As Boolean
        ' With no current path, the save goes through the Save As dialog. A cancelled dialog
        ' writes nothing and leaves the path empty.
        If String.IsNullOrWhiteSpace(currentFilePath) Then
            ' No path yet, so behave like Save As
            MenuSaveAs_Click()
            Return Not String.IsNullOrWhiteSpace(currentFilePath)
        End If

        Try
            ' --- Rebuild block list from pictureboxes
            Dim blockList = blocks.Select(Function(b) DirectCast(b.Tag, UnitProps)).ToList()

            ' --- Create project file object
            Dim project As New ProjectFile With {
                .Process = processProps,
                .Ingredients = ingredientProps,
                .Packaging = packagingProps,
                .EquipmentAlts = equipmentAltProps,
                .ProductMatrix = productProps,
                .Blocks = blockList
            }

            ' --- Serialize to JSON
            Dim settings As New JsonSerializerSettings With {.Formatting = Formatting.Indented}
            Dim json As String = JsonConvert.SerializeObject(project, settings)
            System.IO.File.WriteAllText(currentFilePath, json)
            ToolStriplblStatus.Text = "File saved."
            Return True
        Catch ex As Exception
            MessageBox.Show("Error saving file: " & ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Private Sub MenuSaveAs_Click() Handles SaveAsToolStripMenuItem.Click, ToolStripSaveAs.Click
        Using sfd As New SaveFileDialog() With {
            .Filter = "JSON files (*.json)|*.json",
            .Title = "Save Process Design"
        }

            If sfd.ShowDialog() = DialogResult.OK Then
                Try
                    ' --- Rebuild block list from pictureboxes
                    Dim blockList = blocks.Select(Function(b) DirectCast(b.Tag, UnitProps)).ToList()

                    ' --- Create project file object
                    Dim project As New ProjectFile With {
                        .Process = processProps,
                        .Ingredients = ingredientProps,
                        .Packaging = packagingProps,
                        .EquipmentAlts = equipmentAltProps,
                        .ProductMatrix = productProps,
                        .Blocks = blockList
                    }

                    ' --- Serialize to JSON
                    Dim settings As New JsonSerializerSettings With {.Formatting = Formatting.Indented}
                    Dim json As String = JsonConvert.SerializeObject(project, settings)
                    System.IO.File.WriteAllText(sfd.FileName, json)
                    MessageBox.Show("File saved successfully!", "Success", MessageBoxButtons.OK)
                    ' The path and the title change only after a successful write, so a failed
                    ' Save As keeps the previous file as the target.
                    currentFilePath = sfd.FileName
                    Me.Text = $"TEA Navigator v{Application.ProductVersion} - Block Diagram | Finance | TEA Modeling - License for: {LicenseUserName}  {currentFilePath}"
                Catch ex As Exception
                    MessageBox.Show("Error saving file: " & ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub ToolStripSaveScenario_Click(sender As Object, e As EventArgs) Handles ToolStripSaveScenario.Click
        ' Check for operating profit before saving scenario
        If OperatingProfit <= 0 Then
            MessageBox.Show("Scenario cannot be saved because the operating profit is zero or negative." & vbCrLf &
                        "(Economic Modeling is done on positive ROI)", "Invalid Scenario", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Build the scenario object from current global variables
        Dim newScenario As New TEAScenario With {
        .Name = $"Main Form Run {showVolume.Value} tons ({Now:HHmmss})",
        .SourceForm = "Form1",
        .Description = $"{showVolume.Value} tons/year base case",
        .Revenue = Math.Round(Revenue, 0),                    ' Total sales revenue
        .COGS = Math.Round(COGS, 0),                        ' Cost of goods sold
        .OPEX = Math.Round(OperatingExpenses, 0),    ' Use computed yearly opex
        .Depreciation = Math.Round(Depreciation, 0),
        .EquipmentInvestment = Math.Round(Depreciation * 10 - OtherInvestment * 1000, 0),  ' Estimate
        .OtherInvestment = Math.Round(OtherInvestment * 1000, 0),  ' Other
        .DateCreated = Now  ' Date, time
    }
        ' Initialize the scenario list if needed
        If Scenarios Is Nothing Then Scenarios = New List(Of TEAScenario)
        Scenarios.Add(newScenario)
        MessageBox.Show($"Scenario '{newScenario.Name}' saved successfully!", "Scenario Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region "Export images of the Block Flow Diagram"
    Private Sub SaveDiagramCanvasAsImage(canvas As Control, filePath As String, Optional dpi As Single = 96)
        If canvas Is Nothing Then
            MessageBox.Show("Diagram canvas not available.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If canvas.Width <= 0 OrElse canvas.Height <= 0 Then
            MessageBox.Show("Canvas has invalid size.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        canvas.SuspendLayout()
        canvas.Refresh()  ' ensure no pending UI ops block the DC
        canvas.ResumeLayout()

        Dim bmp As System.Drawing.Bitmap = Nothing
        Try
            bmp = New System.Drawing.Bitmap(canvas.Width, canvas.Height)
            ' This sets only the resolution stored in the file. The pixel size stays equal to the
            ' canvas size.
            bmp.SetResolution(dpi, dpi) ' 96 default; allow 144/192 for sharper images

            canvas.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))

            ' Only .jpg and .jpeg produce JPEG. Every other extension, including .bmp, gets PNG
            ' data.
            Dim ext = System.IO.Path.GetExtension(filePath).ToLowerInvariant()
            Dim fmt = System.Drawing.Imaging.ImageFormat.Png
            If ext = ".jpg" OrElse ext = ".jpeg" Then
                fmt = System.Drawing.Imaging.ImageFormat.Jpeg
            End If

            bmp.Save(filePath, fmt)
            MessageBox.Show("Diagram image exported.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Failed to export diagram: " & ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If bmp IsNot Nothing Then bmp.Dispose()
        End Try
    End Sub

    ' For higher-resolution (sharper) export: capture, then scale with good interpolation.
    Private Sub SaveDiagramCanvasAsImageScaled(canvas As Control, filePath As String, Optional scale As Single = 2.0F)
        ' At a scale of 1 or below, the plain export is used at 96 dpi.
        If scale <= 1.0F Then
            SaveDiagramCanvasAsImage(canvas, filePath, 96)
            Return
        End If

        ' Unlike the unscaled export, a zero-size canvas returns here without a message.
        If canvas.Width <= 0 OrElse canvas.Height <= 0 Then Return

        ' 1) Draw at 1× to a temp bitmap
        Dim temp As New System.Drawing.Bitmap(canvas.Width, canvas.Height)
        Dim hi As System.Drawing.Bitmap = Nothing
        Try
            canvas.Refresh()
            canvas.DrawToBitmap(temp, New Rectangle(0, 0, temp.Width, temp.Height))

            ' 2) Upscale with High quality
            Dim newW = CInt(Math.Ceiling(temp.Width * scale))
            Dim newH = CInt(Math.Ceiling(temp.Height * scale))
            hi = New System.Drawing.Bitmap(newW, newH)

            Using g As Graphics = Graphics.FromImage(hi)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.PixelOffsetMode = PixelOffsetMode.HighQuality
                g.SmoothingMode = SmoothingMode.AntiAlias
                g.CompositingQuality = CompositingQuality.HighQuality
                ' This draws the 1x capture onto the larger bitmap. The result is smoother but has
                ' no more detail than the canvas shows.
                g.DrawImage(temp, New Rectangle(0, 0, newW, newH),
                        New Rectangle(0, 0, temp.Width, temp.Height), GraphicsUnit.Pixel)
            End Using

            ' 3) Save as PNG/JPG based on extension
            Dim ext = System.IO.Path.GetExtension(filePath).ToLowerInvariant()
            Dim fmt = If(ext = ".jpg" OrElse ext = ".jpeg",
                     System.Drawing.Imaging.ImageFormat.Jpeg,
                     System.Drawing.Imaging.ImageFormat.Png)
            hi.Save(filePath, fmt)
            MessageBox.Show("Diagram image exported (scaled).", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Failed to export diagram: " & ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' temp is created before the Try, so it is always set here. hi may still be Nothing if
            ' creating it failed.
            temp.Dispose()
            If hi IsNot Nothing Then hi.Dispose()
        End Try
    End Sub
#End Region

#Region "Close The Application"

    Private Sub MenuExportDiagramImage_Click(sender As Object, e As EventArgs) Handles CopyBlockFlowDiagramToolStripMenuItem.Click
        ' This sends the P&L grid together with the diagram canvas.
        OfficeConnection.ExportToPowerPoint("PnL", Nothing, dgvFinance, Nothing, pnlDiagramCanvas)
    End Sub

    Private Sub MenuExportPnL_Click(sender As Object, e As EventArgs) Handles ExportPLToExcelToolStripMenuItem.Click
        OfficeConnection.ExportGridClosedXml(dgvFinance, "PnL", Nothing)
    End Sub

    Private Sub MenuExit_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        If ConfirmExit() = True Then Application.ExitThread()
    End Sub

    Private Function ConfirmExit() As Boolean
        Dim result = MessageBox.Show("Save your changes before exit?", "Confirm Exit", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Exit goes ahead only once the file is written; a cancelled or failed save keeps the window.
        If result = DialogResult.Yes Then
            Return SaveProject()
        ElseIf result = DialogResult.No Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Analysis Routines"

    ' ************************************************************************
    ' Analyze Data
    ' ************************************************************************
    Private Sub btnAnalyzePnL_click() Handles ProfitAndLossAnalysisToolStripMenuItem.Click, ToolStripAnlzPL.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Hide rows whose first cell starts with a space.
        For i As Integer = 0 To dgvFinance.RowCount - 1
            ' These rows are hidden, not removed, and stay in the grid for later use.
            If CStr(dgvFinance.Rows(i).Cells(0).Value)(0) = " " Then dgvFinance.Rows(i).Visible = False
        Next

        ' Perform your P&L analysis
        Using analyzePnLForm As New frmAnalyzePnL()
            analyzePnLForm.ShowDialog()
        End Using
    End Sub

    Private Sub btnAnalyzeBlocks_click() Handles UnitOperationsAnalysisToolStripMenuItem.Click, ToolStripUnits.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Perform your unit operations analysis
        Using analyzeBlocksForm As New frmAnalyzeBlocks()
            analyzeBlocksForm.ShowDialog()
        End Using
    End Sub

    Private Sub btnAnalyzeThroughput_Click() Handles ThroughputSensitivityToolStripMenuItem.Click, ToolStripThroughput.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Perform your throughput analysis
        Using analyzeForm As New frmAnalyze()
            ' The default range is 50% to 150% of the current volume in steps of 10%. For example,
            ' 1000 gives a minimum of 500, a maximum of 1500 and an increment of 100, which is 11
            ' points.
            analyzeForm.txtMax.Text = processProps.AnnualVolume * 1.5
            analyzeForm.txtMin.Text = processProps.AnnualVolume * 0.5
            analyzeForm.txtIncrement.Text = processProps.AnnualVolume / 10
            analyzeForm.ShowDialog()
        End Using
    End Sub

    Private Sub btnSensitivity_Click() Handles IngredientsCostAnalysisToolStripMenuItem.Click, ToolStripAnalyzeIngredients.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Perform your ingredients cost analysis
        Using analyzeForm As New frmSensitivity()
            analyzeForm.ShowDialog()
        End Using
    End Sub

    Private Sub btnfrmPackSens_Click() Handles PackMaterialsCostAnalysisToolStripMenuItem.Click, ToolStripAnlzPack.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Perform your packaging cost analysis
        Using analyzeForm As New frmPackSens()
            analyzeForm.ShowDialog()
        End Using
    End Sub

    Private Sub btnPriceSens_Click() Handles SalePricesCostAnalysisToolStripMenuItem.Click, ToolStripPrice.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Perform your sale price analysis
        Using analyzeForm As New frmPriceSens()
            analyzeForm.ShowDialog()
        End Using
    End Sub

    Private Sub btnAnalyzeEquipment_Click() Handles EquipmentComparisonToolStripMenuItem.Click, ToolStripEquipment.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Perform your equipment comparison
        If blocks.Count <= 2 Then
            ' If there are no unit operations, display message box
            MsgBox("You must have at least one unit operation to run this analysis", MsgBoxStyle.ApplicationModal, "Equipment Comparison")
            Exit Sub
        End If
        Using equipmentAltForm As New frmAnalyzeEquipment()
            ' Pass current values to the form
            equipmentAltForm.ThisProcessProps = processProps
            'Pass alt equipment information for this process
            equipmentAltForm.EquipmentAltLines =
                 New BindingList(Of EquipmentAltLine)(If(equipmentAltProps.EquipmentAltLine IsNot Nothing,
                  New List(Of EquipmentAltLine)(equipmentAltProps.EquipmentAltLine),
                  New List(Of EquipmentAltLine)()))

            Dim result = equipmentAltForm.ShowDialog()
            If result = DialogResult.OK Then
                ' Update values after dialog closes
                processProps = equipmentAltForm.ThisProcessProps

                equipmentAltProps.EquipmentAltLine = equipmentAltForm.EquipmentAltLines.ToList
                CalculateMassBalanceAndPnL(processProps.AnnualVolume)
                UpdateFinanceGrid(processProps.AnnualVolume)

                MessageBox.Show("Alternative equipment information was updated.", "Alternative Equipment", MessageBoxButtons.OK)
                ' The update is written straight to disk. With no current path, this opens the
                ' Save As dialog.
                SaveProject()
            End If
        End Using
    End Sub

    Private Sub btnInflation_Click() Handles ToolStripInflation.Click, InflationAnalysisToolStripMenuItem.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Show the inflation analysis
        Using inflationForm As New frmInflation()
            inflationForm.ShowDialog()
        End Using

    End Sub

    Private Sub ToolStripSimulation_Click(sender As Object, e As EventArgs) Handles ToolStripIE.Click, SimulationToolStripMenuItem.Click

        ' If the dgvFinance has no data, exit
        If Not HasData() Then Exit Sub

        ' Create and show the frmSimulation instance as a dialog.
        Using simulationForm As New frmSimulation()
            simulationForm.ShowDialog()
        End Using

    End Sub

#End Region

#Region "Assistance"
    Private Sub MenuTEA_Click() Handles WhatIsTEAToolStripMenuItem.Click
        Try
            ' Define the path for temp file
            Dim tempPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "TEAEplained.pdf")
            ' Write the embedded PDF bytes to the temp file
            System.IO.File.WriteAllBytes(tempPath, My.Resources.TEAExplained)

            ' Open the PDF using the default system application
            OfficeConnection.OpenDocument(tempPath)
        Catch ex As Exception
            MessageBox.Show("Error opening help file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub MenuPnL_Click() Handles WhatIsProfitAndLossStatementToolStripMenuItem.Click
        Try
            ' Define the path for temp file
            Dim tempPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "PnLExplained.pdf")
            ' Write the embedded PDF bytes to the temp file
            System.IO.File.WriteAllBytes(tempPath, My.Resources.PnLExplained)

            ' Open the PDF using the default system application
            OfficeConnection.OpenDocument(tempPath)
        Catch ex As Exception
            MessageBox.Show("Error opening help file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub MenuBFD_Click() Handles WhatIsBFDToolStripMenuItem.Click
        Try
            ' Define the path for temp file
            Dim tempPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BFDExplained.pdf")
            ' Write the embedded PDF bytes to the temp file
            System.IO.File.WriteAllBytes(tempPath, My.Resources.BFDExplained)

            ' Open the PDF using the default system application
            OfficeConnection.OpenDocument(tempPath)
        Catch ex As Exception
            MessageBox.Show("Error opening help file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MenuCaseStudy_Click() Handles LearnByRunningACaseStudyToolStripMenuItem.Click
        Try
            ' Define the path for temp file
            Dim tempPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "HelpManual.pdf")
            ' Write the embedded PDF bytes to the temp file
            System.IO.File.WriteAllBytes(tempPath, My.Resources.CaseStudy)

            ' Open the PDF using the default system application
            OfficeConnection.OpenDocument(tempPath)
        Catch ex As Exception
            MessageBox.Show("Error opening help file: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub MenuAbout_Click() Handles AboutTEANevigatorToolStripMenuItem.Click
        frmAbout.Show()
    End Sub

#End Region

#Region "Unit Operations"
    Private Sub BtnUp_Click(sender As Object, e As EventArgs) Handles ToolStripUp.Click
        If selectedBlock Is Nothing Then Return
        Dim idx = blocks.IndexOf(selectedBlock)
        ' Do not move the first block after "Ingredients" or the last block
        If idx > 1 AndAlso idx <> blocks.Count - 1 Then
            Dim temp = blocks(idx - 1)
            blocks(idx - 1) = blocks(idx)
            blocks(idx) = temp
            UpdateUnitSteps()
            RepositionBlocks()
            ' Moving a block renumbers the steps, so the mass balance and the P&L are recalculated
            ' from the new order.
            CalculateMassBalanceAndPnL(processProps.AnnualVolume)
            UpdateFinanceGrid(processProps.AnnualVolume)
        End If
    End Sub

    Private Sub BtnDown_Click(sender As Object, e As EventArgs) Handles ToolStripDown.Click
        If selectedBlock Is Nothing Then Return
        Dim idx = blocks.IndexOf(selectedBlock)
        ' The upper bound keeps idx + 1 valid. A block that is not in the list (-1) is ignored.
        If idx >= 0 AndAlso idx < blocks.Count - 1 Then
            ' The "Ingredients" and "Products" blocks are never moved
            Dim selectedUnit = TryCast(selectedBlock.Tag, UnitProps)
            ' The empty Then branch is what leaves Ingredients and Products where they are. Only
            ' the Else branch moves a block.
            If selectedUnit IsNot Nothing AndAlso
              (String.Equals(selectedUnit.Operation, IngredientsOperation, StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(selectedUnit.Operation, ProductsOperation, StringComparison.OrdinalIgnoreCase)) Then

            Else
                ' Cannot move below Product block - if the next block is the Products block stop the move down
                Dim nextUnit = TryCast(blocks(idx + 1).Tag, UnitProps)
                ' Moving a block into the last index would push Products off the end, so the move
                ' stops here.
                If nextUnit IsNot Nothing AndAlso String.Equals(nextUnit.Operation, ProductsOperation, StringComparison.OrdinalIgnoreCase) Then Return

                ' Move down by one index
                Dim temp = blocks(idx + 1)
                blocks(idx + 1) = blocks(idx)
                blocks(idx) = temp
                UpdateUnitSteps()
                RepositionBlocks()
                CalculateMassBalanceAndPnL(processProps.AnnualVolume)
                UpdateFinanceGrid(processProps.AnnualVolume)
            End If
        End If
    End Sub

    Private Sub BtnDelete_Click(sender As Object, e As EventArgs) Handles ToolStripDelete.Click
        If selectedBlock IsNot Nothing Then
            ' Blocks whose Tag is not a UnitProps skip the protection check and are deleted.
            Dim idx = blocks.IndexOf(selectedBlock)
            If idx >= 0 Then
                Dim selectedUnit As UnitProps = TryCast(selectedBlock.Tag, UnitProps)
                If selectedUnit IsNot Nothing Then
                    If String.Equals(selectedUnit.Operation, IngredientsOperation, StringComparison.OrdinalIgnoreCase) OrElse
                        String.Equals(selectedUnit.Operation, ProductsOperation, StringComparison.OrdinalIgnoreCase) Then
                        MessageBox.Show("This block is required and cannot be deleted.", "Protected", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                End If
                pnlDiagramCanvas.Controls.Remove(selectedBlock)
                blocks.RemoveAt(idx)
                ' The control has just been removed, so the selection is cleared to avoid moving
                ' or deleting it again.
                selectedBlock = Nothing
                UpdateUnitSteps()
                RepositionBlocks()
                EnsureCanvasMinSize()

                ' Removing a step changes the mass balance, so the P&L is recalculated.
                CalculateMassBalanceAndPnL(processProps.AnnualVolume)
                UpdateFinanceGrid(processProps.AnnualVolume)
            End If
        End If
    End Sub

#End Region
End Class
