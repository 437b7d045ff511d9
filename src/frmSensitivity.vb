Public Class frmSensitivity
    Private Sub frmSensitivity_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolStripSaveScenario.Visible = LicenseState.HasInvestors
        Dim currentVolume As Double = Convert.ToDouble(Form1.showVolume.Value)

        ' This runs before the ingredient grid is filled, because that grid divides each expense
        ' amount by this same volume to get a cost per ton.
        Form1.CalculateMassBalanceAndPnL(currentVolume)

        LoadIngredientsForSensitivity(currentVolume)
        SetupSensitivityGrid(currentVolume)

    End Sub

    Private Sub LoadIngredientsForSensitivity(currentVolume As Double)
        ' --- 1) Columns: Select, Ingredient, Current Cost, Block
        dgvSelectToModify.Columns.Clear()
        ' Clearing the columns replaces the designer's placeholder Column1..Column3 with the four
        ' columns built below.
        dgvSelectToModify.Rows.Clear()

        Dim colSelect As New DataGridViewCheckBoxColumn() With {
            .Name = "Select",
            .HeaderText = "Select",
            .Width = 60
        }
        ' Column order matters. CalculateSensitivity2D reads the checkbox at index 0 and the cost
        ' at index 2, while the save handler looks cells up by the names "Select" and
        ' "Ingredient".
        dgvSelectToModify.Columns.Add(colSelect)

        ' 2) “Ingredient” text column
        Dim colIngredient As New DataGridViewTextBoxColumn() With {
            .Name = "Ingredient",
            .HeaderText = "Ingredient",
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        }
        dgvSelectToModify.Columns.Add(colIngredient)

        ' 3) “Current Cost” column we’ll fill with cost-per-ton
        Dim colCost As New DataGridViewTextBoxColumn()
        colCost.HeaderText = "Current Cost ($ / ton of product)"
        colCost.DefaultCellStyle.Format = "$#,##0"
        colCost.Width = 120
        dgvSelectToModify.Columns.Add(colCost)

        ' --- Fourth column with the block of each ingredient
        Dim Block As New DataGridViewTextBoxColumn()
        Block.HeaderText = "Block"
        Block.Width = 100
        dgvSelectToModify.Columns.Add(Block)

        ' --- 2)Populate rows from CategoryExpenses("Ingredients") via LINQ
        '   Exclude any expense whose description starts with "Startup"
        If GlobalVariables.CategoryExpenses.ContainsKey("Ingredients") Then
            Dim rawList = GlobalVariables.CategoryExpenses("Ingredients")

            ' Filter out “Startup…” and sort by total Amount descending
            Dim sortedList = rawList _
                         .Where(Function(item) Not item.Description.TrimStart().StartsWith("Startup", StringComparison.OrdinalIgnoreCase)) _
                         .OrderByDescending(Function(item) item.Amount) _
                         .ToList()

            For Each expense In sortedList
                ' For example, 500,000 $/yr over 2,000 t/yr gives 250 $/ton. A volume of 0 gives
                ' Infinity or NaN, since this is Double division.
                Dim currentCostPerTon As Double = (expense.Amount / currentVolume) ' ($/year total)/(t/yr) = $/ton
                Dim blockName As String
                If expense.BlockNumber.HasValue Then
                    blockName = $"Block {expense.BlockNumber}"
                Else
                    blockName = "General"
                End If


                ' Add a row: [CheckBox=False, Ingredient=expense.Description, CostPerTon, Block]
                dgvSelectToModify.Rows.Add(
                False,
                expense.Description,
                currentCostPerTon,
                blockName
            )
            Next
        End If

        ' --- (4)  A few formatting tweaks on the select‐grid
        dgvSelectToModify.AllowUserToAddRows = False
        dgvSelectToModify.RowHeadersVisible = False
    End Sub

    Private Sub SetupSensitivityGrid(currentVolume As Double)
        ' This replaces the designer's placeholder Column4..Column6. The header row is hidden in
        ' the designer, so row 0 added below acts as the visible header.
        dgvSensitivity.Columns.Clear()
        dgvSensitivity.Rows.Clear()

        ' --- (1)  First column: “Production Volume (ton)”
        Dim firstColumn As New DataGridViewTextBoxColumn()
        firstColumn.Name = "Volume"
        firstColumn.HeaderText = "Production Volume (ton)"
        dgvSensitivity.Columns.Add(firstColumn)

        ' --- (2) Column for each percentage (–20% …. +20%)
        Dim percentages As String() = {"-20", "-10", "-5", "0", "5", "10", "20"}
        For Each pct As String In percentages
            Dim colMargin As New DataGridViewTextBoxColumn()
            colMargin.Name = pct        ' e.g. "-20", "0" or "20"
            colMargin.HeaderText = pct & " %"
            colMargin.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvSensitivity.Columns.Add(colMargin)
        Next

        ' --- (3)  Add one top row holding the percentage labels
        dgvSensitivity.Rows.Add("", "-20%", "-10%", "-5%", "0%", "5%", "10%", "20%")

        ' --- (4) Add the rows below: Production Volume in tons
        Dim j As Integer
        For j = -4 To 4 Step 1
            ' The nine rows run from currentVolume/16 to currentVolume×16. For 1,000 t that is
            ' 62.5, 125, … 16,000 t.
            Dim volumeValue As Double = currentVolume * (2 ^ j)

            ' The volume is clamped so no row is below 1 ton.
            If volumeValue < 1 Then
                volumeValue = 1
            End If

            Dim newRowIndex = dgvSensitivity.Rows.Add()
            ' CalculateSensitivity2D strips " ton" from this text and parses the rest. The format
            ' and suffix must stay in step with that, and "#.##" rounds the volume to two
            ' decimals.
            dgvSensitivity.Rows(newRowIndex).Cells(0).Value = volumeValue.ToString("#.##") & " ton"
        Next

        ' --- (5) A few UI tweaks
        For i As Integer = 0 To dgvSensitivity.ColumnCount - 1
            dgvSensitivity.Columns(i).Width = 70
            dgvSensitivity.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvSensitivity.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        Next

        dgvSensitivity.Columns(0).Width = 90
        dgvSensitivity.RowHeadersVisible = False
        dgvSensitivity.Columns(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)
        dgvSensitivity.Rows(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)

    End Sub

    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        CalculateSensitivity2D()
    End Sub

    Private Sub CalculateSensitivity2D()
        If dgvSelectToModify.Rows.Count = 0 Then Exit Sub

        ' 1) Read varied cost percentages from Row 0 of dgvSensitivity (Columns 1..7 => -20%..+20%)
        Dim varyCostsPct As New List(Of Double)
        Dim c As Integer
        ' Column 0 holds the volume labels. A label that doesn't parse counts as a 0% variation.
        For c = 1 To dgvSensitivity.Columns.Count - 1
            Dim rawHeader As String = CStr(dgvSensitivity.Rows(0).Cells(c).Value)
            ' Remove "%" from the header, parse the number, then divide by 100
            Dim pctVal As Double
            If Double.TryParse(Replace(rawHeader, "%", "").Trim(), pctVal) Then
                varyCostsPct.Add(pctVal / 100.0)
            Else
                varyCostsPct.Add(0.0)
            End If
        Next

        ' 2) Read target margin (%) from nudTarget
        Dim targetMargin As Double = 0
        Double.TryParse(CStr(nudTarget.Value), targetMargin)
        ' For example, 30 becomes 0.30.
        targetMargin /= 100.0  ' e.g. 0.30 for 30%

        ' 3) Sum selected ingredients' cost => baseSelectedCostPerTon
        Dim baseSelectedCostPerTon As Double = 0.0
        For Each row As DataGridViewRow In dgvSelectToModify.Rows
            If row.IsNewRow = False Then
                Dim isChecked As Boolean = False
                If row.Cells(0).Value IsNot Nothing Then
                    ' Unedited checkboxes hold False from Rows.Add, so they parse as unchecked.
                    Boolean.TryParse(row.Cells(0).Value.ToString(), isChecked)
                End If

                If isChecked Then
                    ' These per-ton costs come from the volume at form load. The same per-ton
                    ' figure is applied unchanged at every volume row.
                    baseSelectedCostPerTon += GetDoubleSafe(row.Cells(2).Value)
                End If
            End If
        Next

        ' 4) For each row in dgvSensitivity (rows 1..n => volumes), parse volume from text, recalc margin
        Dim r As Integer
        For r = 1 To dgvSensitivity.Rows.Count - 1
            Dim volumeStr As String = CStr(dgvSensitivity.Rows(r).Cells(0).Value)
            Dim currentVolume As Double
            If volumeStr IsNot Nothing AndAlso Double.TryParse(volumeStr.Replace(" ton", ""), currentVolume) Then

                ' (a) Recompute base P&L at this volume
                Form1.CalculateMassBalanceAndPnL(currentVolume)
                Dim baseRev As Double = GlobalVariables.Revenue
                Dim baseCogs As Double = GlobalVariables.COGS

                For vIndex As Integer = 0 To varyCostsPct.Count - 1
                    Dim costMultiplier As Double = 1.0 + varyCostsPct(vIndex)

                    ' Adjusted total cost => baseCogs - sum(selected cost * volume) + sum(selected cost * volume * multiplier)
                    Dim adjustedCogs As Double =
                        baseCogs - (baseSelectedCostPerTon * currentVolume) + (baseSelectedCostPerTon * currentVolume * costMultiplier)

                    ' Recompute margin
                    Dim newMargin As Double = (baseRev - adjustedCogs - GlobalVariables.OperatingExpenses - GlobalVariables.Depreciation) / baseRev

                    ' (b) Place the margin into the DataGridView
                    '     Column +1 skips Column 0 (the volume label)
                    Dim cell As DataGridViewCell = dgvSensitivity.Rows(r).Cells(vIndex + 1)
                    ' The margin is stored as a Double fraction, not as text.
                    ' nudTarget_ValueChanged and the save handler read it back as a number.
                    cell.Value = newMargin
                    cell.Style.Format = "P1"  ' Show as %, e.g. "23.4%"

                    ' Color code based on target
                    If newMargin >= targetMargin Then
                        cell.Style.ForeColor = Color.Green
                    Else
                        cell.Style.ForeColor = Color.Red
                    End If
                Next

            End If
        Next
    End Sub

    Private Function GetDoubleSafe(val As Object) As Double
        If val Is Nothing Then Return 0
        Dim result As Double
        If Double.TryParse(val.ToString(), result) Then
            Return result
        End If
        Return 0
    End Function

    Private Sub nudTarget_ValueChanged(sender As Object, e As EventArgs) Handles nudTarget.ValueChanged
        ' Loop over rows (1 to n) and columns (1 to n)
        For r As Integer = 1 To dgvSensitivity.Rows.Count - 1
            For c As Integer = 1 To dgvSensitivity.ColumnCount - 1
                ' Cells not yet calculated hold Nothing, which CDbl reads as 0. Row 0 is skipped
                ' because its label text would not convert.
                Dim marginVal As Double = CDbl(dgvSensitivity.Rows(r).Cells(c).Value)
                If marginVal >= Convert.ToDouble(nudTarget.Value / 100) Then
                    dgvSensitivity.Rows(r).Cells(c).Style.ForeColor = Color.Green
                Else
                    dgvSensitivity.Rows(r).Cells(c).Style.ForeColor = Color.Red
                End If
            Next
        Next
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        OfficeConnection.ExportGridClosedXml(dgvSelectToModify, "Ingredients Price Sensitivity", dgvSensitivity)
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        OfficeConnection.ExportToPowerPoint("Ingredients Price Sensitivity", dgvSelectToModify, dgvSensitivity, Nothing, Nothing)
    End Sub

    Private Sub ToolStripSaveScenario_Click(sender As Object, e As EventArgs) Handles ToolStripSaveScenario.Click
        ' 1) GET SELECTED SCENARIO FROM SENSITIVITY GRID
        If dgvSensitivity.SelectedCells.Count = 0 Then
            MessageBox.Show("Please select a margin cell in the sensitivity table first.",
                          "No Selection", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim selectedCell = dgvSensitivity.SelectedCells(0)
        Dim volumeRow = selectedCell.RowIndex   ' Row containing volume
        Dim priceCol = selectedCell.ColumnIndex ' Column containing price change

        ' Find the volume value from the row (assuming first cell has volume text)
        If volumeRow < 1 OrElse priceCol < 1 Then ' Row 0 and column 0 hold labels, need valid indices from data cell
            MessageBox.Show("Please select a valid margin cell (not labels).", "Invalid Selection", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' A cell that Calculate has not filled yet holds no margin to save.
        If selectedCell.Value Is Nothing Then
            MessageBox.Show("Please press Calculate first, then select a margin cell.", "No Margin", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Get volume value from the first column of the selected row
        Dim volumeText = ""
        If volumeRow > 0 AndAlso dgvSensitivity.Rows(volumeRow).Cells(0).Value IsNot Nothing Then ' Volume is in colum 0 of data rows
            volumeText = dgvSensitivity.Rows(volumeRow).Cells(0).Value.ToString()
        End If
        ' Clean up volume text (remove "ton") before converting
        volumeText = volumeText.Replace("ton", "").Trim()
        ' The label was written in the current culture, so it is read back in it.
        Dim selectedVolume As Double
        Double.TryParse(volumeText, selectedVolume)

        ' Find the price change value from the header of the selected column
        Dim priceChangeText = ""
        If priceCol > 0 AndAlso dgvSensitivity.Rows(0).Cells(priceCol).Value IsNot Nothing Then ' Price header is in row 0
            priceChangeText = dgvSensitivity.Rows(0).Cells(priceCol).Value.ToString()
        End If
        ' For example, Val("-20%") gives -20, because the percent sign ends the parse.
        Dim costChange As Double = Val(priceChangeText)
        ' This is a fraction, for example 0.234 for 23.4%.
        Dim margin = Val(selectedCell.Value)


        ' 2) GET SELECTED INGREDIENTS FOR NAMING AND DESCRIPTION
        Dim selectedIngredients As New List(Of String)
        ' The scenario description lists every checked ingredient. This loop reads only names, not
        ' costs.
        For Each row As DataGridViewRow In dgvSelectToModify.Rows
            Dim isChecked As Boolean = False
            ' Use the name of the new checkbox column, e.g., "Select"
            Dim cellValue = row.Cells("Select").Value
            If cellValue IsNot Nothing AndAlso Not Convert.IsDBNull(cellValue) Then
                isChecked = Convert.ToBoolean(cellValue)
            End If
            If isChecked Then
                ' Use the name of the second column, e.g., "Ingredient"
                selectedIngredients.Add(CStr(row.Cells("Ingredient").Value))
            End If
        Next
        'Description using all selected ingredients
        Dim ChangeInIngredients As String
        If selectedIngredients.Count > 0 Then
            ChangeInIngredients = String.Join(", ", selectedIngredients)
        Else
            ChangeInIngredients = "No ingredient selected"
        End If

        ' 3) CALCULATE REVENUE AND COGS
        Form1.CalculateMassBalanceAndPnL(selectedVolume)
        ' The check uses the unvaried operating profit at the selected volume and the margin of
        ' the selected cell.
        If GlobalVariables.OperatingProfit <= 0 OrElse margin <= 0 Then
            MessageBox.Show("Scenario cannot be saved because the operating profit is zero or negative." & vbCrLf &
                       "(Economic Modeling is done on positive ROI)",
                       "Invalid Scenario",
                       MessageBoxButtons.OK,
                       MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' This inverts margin = (Rev − COGS − OPEX − Dep) / Rev. For example, Rev 1,000,000,
        ' margin 0.25, OPEX 100,000 and Dep 50,000 give COGS 600,000.
        Dim currentCOGS As Double = GlobalVariables.Revenue * (1 - margin) - GlobalVariables.OperatingExpenses - GlobalVariables.Depreciation


        ' 4) CREATE AND STORE THE SCENARIO
        Dim newScenario = New TEAScenario With {
            .Name = $"Ingr Δ{costChange:+0;-0;0}% @ {selectedVolume:N0}t ({Now:HHmmss})",
            .SourceForm = "AnalyzeIngredients",
            .Description = $"{selectedVolume:N0} t/yr | {costChange:+0;-0;0}% change in {ChangeInIngredients}",
            .Revenue = GlobalVariables.Revenue,
            .COGS = currentCOGS,
            .OPEX = GlobalVariables.OperatingExpenses,
            .Depreciation = GlobalVariables.Depreciation,
            .EquipmentInvestment = Math.Round(GlobalVariables.Depreciation * 10 - GlobalVariables.OtherInvestment * 1000, 0), ' Depreciation should be 10% of equipment value
            .OtherInvestment = Math.Round(GlobalVariables.OtherInvestment * 1000, 0),
            .DateCreated = Now
        }

        ' The list is created on first save. The scenario name carries an HHmmss stamp so repeated
        ' saves of one cell get distinct names.
        If GlobalVariables.Scenarios Is Nothing Then
            GlobalVariables.Scenarios = New List(Of TEAScenario)()
        End If
        GlobalVariables.Scenarios.Add(newScenario)

        MessageBox.Show($"Scenario saved: {newScenario.Name}" & vbCrLf & newScenario.Description, "Scenario Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

End Class
