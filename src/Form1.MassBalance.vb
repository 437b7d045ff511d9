' Runs the form's toolbar actions and its plant cost model. The dialogs edit the shared
' processProps, productProps, packagingProps and ingredientProps objects, and write changes back
' only when the user clicks OK. CalculateMassBalanceAndPnL walks the block chain backwards from
' the annual output volume, working out each step's feed, equipment count, by-products and costs,
' and records every revenue and cost line in CategoryExpenses through AddExpense. It then adds
' facility-wide costs, totals each category into the form's fields and derives gross and operating
' profit and margins. Both the toolbar state and the calculation treat the first and last blocks
' as fixed ends around the process steps.
Imports System.ComponentModel

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Category totals and shared-utility amounts written by CalculateMassBalanceAndPnL on each
    ''' run, so other views can read the latest result without summing CategoryExpenses again.
    ''' </summary>
    Private PackagingMaterial As Double
    Private Waste As Double
    Private Utilities As Double
    Private Labor As Double
    Private Overhead As Double
    Private IndirectLabor As Double
    Private SharedUtilitiesLabor As Double
    Private SharedUtilitiesMaint As Double
    Private SharedUtilitiesEnergy As Double
    Private SharedUtilitiesDepr As Double
    Private SharedUtilitiesFootprint As Double
    Private Facility As Double
    ''' <summary>
    ''' Holds the detail-row visibility before the next toggle: False (the default) means the next
    ''' click shows the detail rows, and True means it hides them.
    ''' </summary>
    Private PnLDetailsStatus As Boolean

    Private Sub btnProcessProp_Click(sender As Object, e As EventArgs) Handles ToolStripProcess.Click
        ShowProcessDialog()
        ' Recomputed after the dialog closes, whether or not the user clicked OK, as scheduled
        ' hours times yield. For example, 250 days, 2 shifts and 90% yield give 250*2*8*0.9 = 3600
        ' hours.
        AvailableProductionHours = ((processProps.WorkingDays * processProps.NumberOfShifts * 8) * processProps.PercentYield / 100)
    End Sub
    Private Sub btnBFDDesigner_Click(sender As Object, e As EventArgs) Handles ToolStripBFDDesigner.Click
        Using frm As New frmBFDDesigner()
            ' The designer edits processProps; the result replaces the form's copy only on OK.
            frm.CurrentProps = processProps
            ' Show the dialog and check the result
            If frm.ShowDialog() = DialogResult.OK Then
                ' Update processProps from frmBFDDesigner
                processProps = frm.CurrentProps
                ' Refresh the canvas to show the updated blocks
                Me.pnlDiagramCanvas.Invalidate()
                ' Redraw all blocks
                For Each blk As PictureBox In blocks
                    ' Each block PictureBox repaints itself, so each one is invalidated as well as
                    ' the canvas behind it.
                    blk.Invalidate()
                Next
                ' Show a message to confirm the update
                MessageBox.Show("Block design updated.", "Block design", MessageBoxButtons.OK)
            End If
        End Using
    End Sub
    Private Sub btnDetails_Click() Handles ToolStripDetails.Click
        Dim i As Integer
        For i = 0 To dgvFinance.RowCount - 1
            ' Only rows whose first-cell text begins with a space are detail rows; all other rows
            ' always stay visible.
            If CStr(dgvFinance.Rows(i).Cells(0).Value)(0) = " " Then
                If PnLDetailsStatus = True Then
                    dgvFinance.Rows(i).Visible = False
                Else
                    dgvFinance.Rows(i).Visible = True
                End If
            End If
        Next
        ' The flag is flipped after the rows are updated, so each click reverses what the previous
        ' click did.
        If PnLDetailsStatus = True Then
            PnLDetailsStatus = False
        Else : PnLDetailsStatus = True
        End If
        ' Runs after the visibility change, using the current annual volume.
        UpdateFinanceGrid(processProps.AnnualVolume)
    End Sub
    Private Sub UpdateToolbarState()
        Dim hasSelection As Boolean = selectedBlock IsNot Nothing
        Dim selectedIndex As Integer = If(hasSelection, blocks.IndexOf(selectedBlock), -1)
        ' The first and last blocks are fixed ends and can never be deleted. With 5 blocks
        ' (indices 0–4), only indices 1–3 can be deleted.
        Dim enableDelete As Boolean = selectedIndex >= 0 AndAlso Not ((selectedIndex = 0) Or (selectedIndex = blocks.Count - 1))
        ' Moving down is blocked for the second-to-last block so that no process step can swap
        ' with the fixed last block. With 5 blocks, only indices 1 and 2 can move down.
        Dim enableDown As Boolean = selectedIndex >= 0 AndAlso Not ((selectedIndex = 0) Or (selectedIndex = (blocks.Count - 1)) Or (selectedIndex = blocks.Count - 2))
        ' Moving up is blocked for index 1 so that no step can swap with the fixed first block.
        ' With 5 blocks, only indices 2 and 3 can move up.
        Dim enableUp As Boolean = selectedIndex >= 0 AndAlso Not ((selectedIndex = 0) Or (selectedIndex = 1) Or (selectedIndex = blocks.Count - 1))
        ToolStripUp.Enabled = enableUp
        ToolStripDown.Enabled = enableDown
        ToolStripDelete.Enabled = enableDelete
        If hasSelection AndAlso selectedIndex >= 0 Then
            ' A block's Tag may not hold a UnitProps object, so TryCast is used and the null case
            ' is reported in the status text.
            Dim props As UnitProps = TryCast(selectedBlock.Tag, UnitProps)
            If props IsNot Nothing Then
                ToolStriplblStatus.Text = $"Selected: {props.Name} (Step {props.UnitStep})"
            Else
                ToolStriplblStatus.Text = "Selected block (no properties)"
            End If
        Else
            ToolStriplblStatus.Text = "No block selected"
        End If
    End Sub
    Private Sub ShowProcessDialog()
        Using frm As New frmProcessProps()
            frm.ThisProcessProps = processProps
            If frm.ShowDialog() = DialogResult.OK Then
                processProps = frm.ThisProcessProps
                ' Update UI from processProps
                showProcessName.Text = processProps.ProcessName
                showProductName.Text = processProps.ProdName
                showVolume.Text = CStr(processProps.AnnualVolume)
                ' Called after the name and volume labels are set, so the refresh uses the
                ' accepted values.
                ShowVolume_Change()
                ' Show a confirmation
                MessageBox.Show("Process properties updated.", "Process Properties", MessageBoxButtons.OK)
            End If
        End Using
    End Sub
    Private Sub ShowProductDialog()
        If packagingProps Is Nothing Then
            ' Created on demand so that the dialog and the later ToList assignment always have an
            ' object to work on.
            packagingProps = New PackagingProps()
        End If
        Using frm As New frmProductsAndPackaging()
            ' The dialog gets new lists built from the current ones, so rows added or removed in
            ' it are kept only if the user clicks OK. A missing list becomes an empty one.
            frm.ProductLines = New BindingList(Of ProductLine)(If(
            productProps.ProductLines IsNot Nothing,
            New List(Of ProductLine)(productProps.ProductLines),
            New List(Of ProductLine)()
        ))
            frm.PackagingLines = New BindingList(Of PackagingLine)(If(
            packagingProps.PackagingLines IsNot Nothing,
            New List(Of PackagingLine)(packagingProps.PackagingLines),
            New List(Of PackagingLine)()
        ))

            If frm.ShowDialog(Me) = DialogResult.OK Then
                ' The edited binding lists are turned back into plain lists before being stored.
                productProps.ProductLines = frm.ProductLines.ToList()
                packagingProps.PackagingLines = frm.PackagingLines.ToList()
                ShowVolume_Change()
                MessageBox.Show("Product matrix and packaging materials updated.", "Info", MessageBoxButtons.OK)
            End If
        End Using
    End Sub
    Private Sub ShowIngredientsDialog()
        Using frm As New frmIngredients()
            ' Same copy-then-commit pattern as the product dialog: a missing ingredient list opens
            ' as empty, and changes are stored only on OK.
            frm.IngredientLines = New BindingList(Of IngredientLine)(If(
            ingredientProps.IngredientLine IsNot Nothing,
            New List(Of IngredientLine)(ingredientProps.IngredientLine),
            New List(Of IngredientLine)()
        ))

            If frm.ShowDialog() = DialogResult.OK Then
                ingredientProps.IngredientLine = frm.IngredientLines.ToList()
                ShowVolume_Change()
                MessageBox.Show("Ingredients updated.", "Info", MessageBoxButtons.OK)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Rebuilds every P&amp;L line from scratch for the given annual output. Each block's cost
    ''' depends on the material the downstream block needs, so blocks are processed from the end of
    ''' the chain back toward the start.
    ''' </summary>
    Public Sub CalculateMassBalanceAndPnL(AnnualProductionVolume As Double)
        'reset
        CategoryExpenses.Clear()
        ' Revenue is built up across product lines and intermediate products, so it must start at
        ' zero on each run.
        Revenue = 0
        ' Recomputed here so the run does not depend on the process dialog having been opened
        ' first.
        AvailableProductionHours = ((processProps.WorkingDays * processProps.NumberOfShifts * 8) * processProps.PercentYield / 100)

        'Revenue
        For Each P In productProps.ProductLines
            Dim ProdRevenue As Double
            ' Percent is a share of the annual volume. For example, 60% at a value of 500 with a
            ' volume of 1000 gives 60*500*1000/100 = 300000.
            ProdRevenue = P.Percent * P.Value * AnnualProductionVolume / 100
            Revenue += ProdRevenue
            AddExpense("Revenue", $"{P.ProductName} ({P.Percent}%)", ProdRevenue, "", blocks.Count)
        Next
        'Whole Process
        ReDim TotalMaterialToNext(0 To blocks.Count - 1)
        ' Every per-step array gets one zeroed slot per block. Slots for the fixed first and last
        ' blocks stay zero, except TotalMaterialToNext(0), which receives the feed that leaves
        ' block 0.
        ReDim TotalProduct1Volume(0 To blocks.Count - 1)
        ReDim TotalProduct2Volume(0 To blocks.Count - 1)
        ReDim TotalProduct3Volume(0 To blocks.Count - 1)
        ReDim TotalWasteDryVolume(0 To blocks.Count - 1)
        ReDim TotalWasteWetVolume(0 To blocks.Count - 1)
        ReDim TotalWaterOutVolume(0 To blocks.Count - 1)
        ReDim TotalIngredient1Volume(0 To blocks.Count - 1)
        ReDim TotalIngredient2Volume(0 To blocks.Count - 1)
        ReDim TotalIngredient3Volume(0 To blocks.Count - 1)
        ReDim TotalIngredient4Volume(0 To blocks.Count - 1)
        ReDim TotalIngredient5Volume(0 To blocks.Count - 1)
        ReDim NumberOfUnits(0 To blocks.Count - 1)
        ReDim Utilization(0 To blocks.Count - 1)
        'Material needed from last step
        TotalMaterialToNext(blocks.Count - 2) = AnnualProductionVolume
        For i As Integer = blocks.Count - 2 To 1 Step -1
            'i is the Block number, while j is the Steplabel array number
            'Start from the last Block and go back step by step, directory to the first block (index 0)
            'Blocks(i) is the PictureBox, while Blocks(i).tag is the CLASS of Properties

            Dim P As UnitProps
            ' DirectCast requires every block between the ends to carry a UnitProps object in its
            ' Tag.
            P = DirectCast(blocks(i).Tag, UnitProps)
            'Total feed coming to this product and the direction go
            Dim PTF As Double
            Dim EquipmentHours As Integer
            Dim PCapacity As Double
            'Feed coming to this product and the direction go
            'The feed coming from is always - 1 block while the direction depends on leading % = rout1 (100 may be wash is separate, it will reduce ther feed)
            PTF = TotalMaterialToNext(i) / P.MaterialToNext_Percent * 100
            ' Equipment hours are based on the annual output volume, not on this step's feed, and
            ' are rounded to a whole number by CInt.
            EquipmentHours = CInt(AnnualProductionVolume / P.EquipmentThroughput)
            PCapacity = EquipmentHours
            ''NOTE - i have not modified Capacity for shutdown
            NumberOfUnits(i) = CInt(Math.Ceiling(EquipmentHours / AvailableProductionHours))
            ' Share of the installed hours actually used. Continuing the example, 5000/(2*3600) ≈
            ' 0.69.
            Utilization(i) = EquipmentHours / (NumberOfUnits(i) * AvailableProductionHours)
            ' All product, waste, water and ingredient streams are percentages of this step's
            ' feed, PTF.
            TotalProduct1Volume(i) = PTF * P.Product1_Percent / 100
            TotalProduct2Volume(i) = PTF * P.Product2_Percent / 100
            TotalProduct3Volume(i) = PTF * P.Product3_Percent / 100
            TotalWasteDryVolume(i) = PTF * P.WasteDry_Percent / 100
            TotalWasteWetVolume(i) = PTF * P.WasteWet_Percent / 100
            TotalWaterOutVolume(i) = PTF * P.WaterOut_Percent / 100
            TotalIngredient1Volume(i) = PTF * P.Ingredient1_Percent / 100
            TotalIngredient2Volume(i) = PTF * P.Ingredient2_Percent / 100
            TotalIngredient3Volume(i) = PTF * P.Ingredient3_Percent / 100
            TotalIngredient4Volume(i) = PTF * P.Ingredient4_Percent / 100
            TotalIngredient5Volume(i) = PTF * P.Ingredient5_Percent / 100

            'Intermediate Product
            Revenue += TotalProduct1Volume(i) * P.Product1_Value
            If TotalProduct1Volume(i) > 0 Then
                AddExpense("Revenue", $"{P.Product1_Name}", TotalProduct1Volume(i) * P.Product1_Value, P.Operation, i + 1)
            End If
            Revenue += TotalProduct2Volume(i) * P.Product2_Value
            If TotalProduct2Volume(i) > 0 Then
                AddExpense("Revenue", $"{P.Product2_Name}", TotalProduct2Volume(i) * P.Product2_Value, P.Operation, i + 1)
            End If
            Revenue += TotalProduct3Volume(i) * P.Product3_Value
            If TotalProduct3Volume(i) > 0 Then
                AddExpense("Revenue", $"{P.Product3_Name}", TotalProduct3Volume(i) * P.Product3_Value, P.Operation, i + 1)
            End If
            '**** I have not allowed a "reverse stream" at this time
            'Material from this process left as waste or left to next process
            Dim QDirectLeft As Double
            ' Ingredients are added at this step rather than supplied by the step before, so they
            ' are subtracted. For example, with a feed of 125 and 5% ingredients (6.25), the
            ' upstream step must deliver 118.75.
            QDirectLeft = PTF - (TotalIngredient1Volume(i) + TotalIngredient2Volume(i) + TotalIngredient3Volume(i) + TotalIngredient4Volume(i) + TotalIngredient5Volume(i))
            ' Sets the output target for the next iteration, which handles block i-1. When i is 1,
            ' this fills slot 0, which is used later for the ingredient lines.
            TotalMaterialToNext(i - 1) = QDirectLeft

            If P.Ingredient1_Percent > 0 Then
                AddExpense(IngredientsOperation, $"{P.Ingredient1_Name}", TotalIngredient1Volume(i) * P.Ingredient1_Cost, P.Operation, i + 1)
            End If
            If P.Ingredient2_Percent > 0 Then
                AddExpense(IngredientsOperation, $"{P.Ingredient2_Name}", TotalIngredient2Volume(i) * P.Ingredient2_Cost, P.Operation, i + 1)
            End If
            If P.Ingredient3_Percent > 0 Then
                AddExpense(IngredientsOperation, $"{P.Ingredient3_Name}", TotalIngredient3Volume(i) * P.Ingredient3_Cost, P.Operation, i + 1)
            End If
            If P.Ingredient4_Percent > 0 Then
                AddExpense(IngredientsOperation, $"{P.Ingredient4_Name}", TotalIngredient4Volume(i) * P.Ingredient4_Cost, P.Operation, i + 1)
            End If
            If P.Ingredient5_Percent > 0 Then
                AddExpense(IngredientsOperation, $"{P.Ingredient5_Name}", TotalIngredient5Volume(i) * P.Ingredient5_Cost, P.Operation, i + 1)
            End If
            If P.WasteDry_Percent > 0 Then
                AddExpense("Waste", $"{P.WasteDry_Name}", TotalWasteDryVolume(i) * P.WasteDry_Cost, P.Operation, i + 1)
            End If
            If P.WasteWet_Percent > 0 Then
                AddExpense("Waste", $"{P.WasteWet_Name}", TotalWasteWetVolume(i) * P.WasteWet_Cost, P.Operation, i + 1)
            End If
            If P.WaterOut_Percent > 0 Then
                AddExpense("Waste", $"{P.WaterOut_Name}", TotalWaterOutVolume(i) * P.WaterOut_Cost, P.Operation, i + 1)
            End If
            If P.LaborCrew > 0 Then
                Dim LabCost As Double
                ' PCapacity equals the equipment hours, so labor is crew size times equipment
                ' hours times the labor rate.
                LabCost = P.LaborCrew * PCapacity * processProps.LaborRate
                AddExpense("Direct Labor", "Labor Crew", LabCost, P.Operation, i + 1)
            End If
            If P.EquipmentEnergy > 0 Then
                Dim EnergyCost As Double
                EnergyCost = (P.EquipmentEnergy) * (processProps.KWHrCost) * (PCapacity)
                AddExpense("Utilities", $"Energy for {P.EquipmentType}", EnergyCost, P.Operation, i + 1)
            End If
            'Equipment Depreciation
            If P.EquipmentCost > 0 Then
                ' Charges one tenth of EquipmentCost for each installed unit.
                AddExpense("Depreciation", $"Depreciation for {NumberOfUnits(i)} {P.EquipmentType}", (P.EquipmentCost / 10) * NumberOfUnits(i), P.Operation, i + 1)
            End If
            'Maintenance
            If P.EquipmentMaintenance > 0 Then
                AddExpense("Overhead", $"Maintenance for {NumberOfUnits(i)} {P.EquipmentType}", P.EquipmentMaintenance * NumberOfUnits(i), P.Operation, i + 1)
            End If
            'Process Flooring item
            If processProps.FootBlock AndAlso P.EquipmentFootprint > 0 Then
                Dim FloorCost As Double
                ' Floor cost per unit is footprint times rent, raised by the overhead percent. For
                ' example, 20 × 10 × 1.25 × 2 units = 500.
                FloorCost = P.EquipmentFootprint * processProps.FacilityRent * (1 + processProps.FacilityOverheadPercent / 100) * NumberOfUnits(i)
                AddExpense("Facilities", $"Floor Space Cost for {NumberOfUnits(i)} {P.EquipmentType}", FloorCost, P.Operation, i + 1)
            End If

        Next
        'Process Flooring
        If processProps.FootSingle Then
            ' The whole-facility option charges FacilityWhole times rent once, with no overhead
            ' uplift. It can be recorded alongside the per-block floor lines.
            AddExpense("Facilities", $"Floor Space Cost for whole Facility", processProps.FacilityWhole * processProps.FacilityRent, "", Nothing)
        End If

        'Calculate Labor Hours and Material Loss
        Dim LaborHrs As Integer
        ' Full scheduled hours without PercentYield, unlike AvailableProductionHours.
        LaborHrs = processProps.WorkingDays * processProps.NumberOfShifts * 8
        'Ingredients
        For Each I In ingredientProps.IngredientLine
            'Start-up and Shutdown Rows
            Dim IngredientTons As Double ' Total ingredient, packaging, etc. lost to startup/shutdown
            ' Ingredient lines are a percentage of the feed entering the first process step,
            ' TotalMaterialToNext(0), not of the annual output.
            IngredientTons = I.IngredientPercent * TotalMaterialToNext(0) / 100
            AddExpense(IngredientsOperation, I.IngredientName, IngredientTons * I.IngredientCost, IngredientsOperation, 1)
        Next
        Dim IngredientsCost As Double
        If CategoryExpenses.ContainsKey(IngredientsOperation) Then
            ' This snapshot includes block ingredients and ingredient lines. It is taken before
            ' the startup lines are added to the same category, so the loss percentage is not
            ' applied to itself.
            IngredientsCost = CategoryExpenses(IngredientsOperation).Sum(Function(x) x.Amount)
        End If

        'Start-up Shutdown, indirect labor
        Dim StartupCostLab As Double
        Dim StartupCostLost As Double
        Dim StartupRawMatCost As Double
        If processProps.StartupScheduledHours > 0 Then
            ' The number of startup/shutdown cycles is scheduled hours divided by the interval,
            ' rounded up. For example, 4000/168 rounds up to 24 cycles, each costing
            ' StartupShutdownHours × crew size × rate.
            StartupCostLab = Math.Ceiling(LaborHrs / processProps.StartupScheduledHours) * processProps.StartupShutdownHours * processProps.SUSDCrewSize * processProps.LaborRate
            StartupCostLost = processProps.MaterialLossPercent * IngredientsCost / 100
            StartupRawMatCost = processProps.CleaningCost * AnnualProductionVolume
            AddExpense("Direct Labor", "Startup/Shutdown Crews", StartupCostLab, "", Nothing)
            AddExpense(IngredientsOperation, "Startup/Shutdown Lost Ingredients", StartupCostLost, "", Nothing)
            AddExpense(IngredientsOperation, "Cleaning Materials Cost", StartupRawMatCost, "", Nothing)
        End If
        Dim ProcessIndirectLaborCost As Double
        If processProps.IndirectLaborFTE > 0 Then
            ' Uses full scheduled hours, LaborHrs, and is recorded under Overhead.
            ProcessIndirectLaborCost = processProps.IndirectLaborFTE * processProps.IndirectLaborRate * LaborHrs
            AddExpense("Overhead", "Indirect Labor", ProcessIndirectLaborCost, "", Nothing)
        End If
        'QA item
        If processProps.QualityCompliance > 0 Then
            AddExpense("Overhead", "Quality and Compliance", processProps.QualityCompliance * AnnualProductionVolume, "", Nothing)
        End If
        'Shared Utilities (may want to combine these items to keep things tidier)
        'Person Items are assumed to already be in Fulltime Equivalent Units (FTE)
        'Approximating Shared Utility Capacity using 100 for timing and step SU as Whole Facility.  The assumption is that if one whole shift of a "Utility" that is shared no matter how many lines are running, capacity is multiples of 100

        SharedUtilitiesDepr = Math.Ceiling(AnnualProductionVolume / 100) * (processProps.EquipmentCost / 10)
        AddExpense("Depreciation", "Shared Utilities Depreciation", SharedUtilitiesDepr, "", Nothing)
        SharedUtilitiesMaint = Math.Ceiling(AnnualProductionVolume / 100) * processProps.UtilitiesMaintenance
        AddExpense("Overhead", "Shared Utilities Maintenance", SharedUtilitiesMaint, "", Nothing)
        ' Energy and labor for shared utilities scale with scheduled hours, not with volume.
        SharedUtilitiesEnergy = processProps.UtilitiesEnergy * processProps.KWHrCost * LaborHrs
        AddExpense("Utilities", "Shared Utilities Energy", SharedUtilitiesEnergy, "", Nothing)
        SharedUtilitiesLabor = processProps.UtilitiesLaborFTE * processProps.LaborRate * LaborHrs
        AddExpense("Overhead", "Shared Utilities Labor", SharedUtilitiesLabor, "", Nothing)
        ' Always computed, but charged as floor space only when per-block footprint costing is
        ' selected.
        SharedUtilitiesFootprint = Math.Ceiling(AnnualProductionVolume / 100) * processProps.UtilitiesFootprint
        If processProps.FootBlock Then
            Dim SpaceCost As Double
            SpaceCost = SharedUtilitiesFootprint * processProps.FacilityRent * (1 + processProps.FacilityOverheadPercent / 100)
            AddExpense("Facilities", "Shared Utilities Floor Space Cost", SpaceCost, "", Nothing)
        End If
        'Packaging Materials, not assumed to be same capacity as Product 
        For Each P In packagingProps.PackagingLines
            Dim PackagingCostPerTon As Double
            ' Usage per unit of output times unit cost, applied to the whole annual volume. Lines
            ' with a cost of zero are skipped.
            PackagingCostPerTon = P.PackagingUsage * P.PackagingCost
            If PackagingCostPerTon > 0 Then
                AddExpense("Packaging", P.PackagingName, PackagingCostPerTon * AnnualProductionVolume, "Packaging", Nothing)
            End If
        Next
        'Depreciation for other machinery not identified here
        If processProps.OtherInvestment > 0 Then
            ' Scaled by 1000 and then divided by 10, so an entry of 50 becomes 5000.
            AddExpense("Depreciation", "Other Capital Investment", processProps.OtherInvestment * 1000 / 10, "", Nothing)
        End If

        'Update Class Variables for use on other UI (like the Dashboad)  ** May differ from UI P&L if Rounding applied
        Ingredients = If(CategoryExpenses.ContainsKey(IngredientsOperation), CategoryExpenses(IngredientsOperation).Sum(Function(x) x.Amount), 0)
        PackagingMaterial = If(CategoryExpenses.ContainsKey("Packaging"), CategoryExpenses("Packaging").Sum(Function(x) x.Amount), 0)
        Waste = If(CategoryExpenses.ContainsKey("Waste"), CategoryExpenses("Waste").Sum(Function(x) x.Amount), 0)
        Utilities = If(CategoryExpenses.ContainsKey("Utilities"), CategoryExpenses("Utilities").Sum(Function(x) x.Amount), 0)
        Depreciation = If(CategoryExpenses.ContainsKey("Depreciation"), CategoryExpenses("Depreciation").Sum(Function(x) x.Amount), 0)
        Labor = If(CategoryExpenses.ContainsKey("Direct Labor"), CategoryExpenses("Direct Labor").Sum(Function(x) x.Amount), 0)
        Overhead = If(CategoryExpenses.ContainsKey("Overhead"), CategoryExpenses("Overhead").Sum(Function(x) x.Amount), 0)
        IndirectLabor = If(CategoryExpenses.ContainsKey("Indirect Labor"), CategoryExpenses("Indirect Labor").Sum(Function(x) x.Amount), 0)
        Facility = If(CategoryExpenses.ContainsKey("Facilities"), CategoryExpenses("Facilities").Sum(Function(x) x.Amount), 0)
        OtherInvestment = processProps.OtherInvestment

        'Gross Profit block
        'Add QGP (Alll Categories, Process Specific and Whole FAcility Costs
        COGS = Ingredients + PackagingMaterial + Waste + Labor + Utilities
        ' Custom P&L items count only when they have a name. Each adds a fixed part (×1000) and a
        ' per-volume part. For example, Fixed 2 and Var 3 at a volume of 1000 add 2000 + 3000.
        If Not processProps.PLItem1Name = "" Then
            COGS += (processProps.PLItem1Fixed * 1000) + (AnnualProductionVolume * processProps.PLItem1Var)
        End If
        If Not processProps.PLItem2Name = "" Then
            COGS += (processProps.PLItem2Fixed * 1000) + (AnnualProductionVolume * processProps.PLItem2Var)
        End If

        GrossProfit = Revenue - COGS
        GrossMargin = GrossProfit / Revenue

        'Op Ex Block
        OperatingExpenses = Overhead + Facility
        If Not processProps.PLItem3Name = "" Then
            OperatingExpenses += (processProps.PLItem3Fixed * 1000) + (AnnualProductionVolume * processProps.PLItem3Var)
        End If
        If Not processProps.PLItem4Name = "" Then
            OperatingExpenses += (processProps.PLItem4Fixed * 1000) + (AnnualProductionVolume * processProps.PLItem4Var)
        End If

        ' Depreciation is subtracted separately, after operating expenses.
        OperatingProfit = GrossProfit - OperatingExpenses - Depreciation
        OperatingMargin = OperatingProfit / Revenue

        ' Enabled only after a full calculation has run.
        ToolStripSaveScenario.Enabled = True
    End Sub

End Class
