Public Class frmPackSens

    Private Sub frmPackSens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Save Scenario button--visible only when investors have been selected

        ToolStripSaveScenario.Visible = (LicenseState.HasInvestors)

        ' Ensure global calculations are run to have the base data
        Dim baseVolume As Double = Convert.ToDouble(Form1.showVolume.Value)
        ' This must run before loading, because it fills the Packaging expense list read next.
        Form1.CalculateMassBalanceAndPnL(baseVolume)

        ' Setup UI
        LoadPackagingForSensitivity(baseVolume)
        SetupSensitivityGrid(baseVolume)
    End Sub

    Private Sub LoadPackagingForSensitivity(currentVolume As Double)
        ' This replaces the designer's placeholder columns.
        dgvSelectToModify.Columns.Clear()
        dgvSelectToModify.Rows.Clear()

        ' 1) Select checkbox column
        Dim chk As New DataGridViewCheckBoxColumn()
        chk.Name = "Select"
        chk.HeaderText = "Select"
        chk.Width = 60
        dgvSelectToModify.Columns.Add(chk)

        ' 2) Pack Material name column
        Dim nameCol As New DataGridViewTextBoxColumn()
        ' The Select and Pack Material names are looked up by name when saving a scenario. The
        ' cost column has no name and is read by index 2.
        nameCol.Name = "Pack Material"
        nameCol.HeaderText = "Pack Material"
        nameCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvSelectToModify.Columns.Add(nameCol)

        ' 3) Current Cost ($ / ton of product)
        Dim costCol As New DataGridViewTextBoxColumn()
        costCol.HeaderText = "Current Cost ($ / ton of product)"
        costCol.DefaultCellStyle.Format = "$#,##0"
        costCol.Width = 120
        dgvSelectToModify.Columns.Add(costCol)

        ' 4) Block Column
        Dim blockCol As New DataGridViewTextBoxColumn()
        blockCol.HeaderText = "Block"
        blockCol.Width = 100
        dgvSelectToModify.Columns.Add(blockCol)

        ' --- Populate from CategoryExpenses ("Packaging") ---
        If GlobalVariables.CategoryExpenses.ContainsKey("Packaging") Then
            Dim packList As List(Of ExpenseItem) = GlobalVariables.CategoryExpenses("Packaging")

            ' Filter out STARTUP items, sort by cost descending
            Dim sortedList = packList _
                    .Where(Function(item) Not item.Description.TrimStart().StartsWith("Startup", StringComparison.OrdinalIgnoreCase)) _
                    .OrderByDescending(Function(item) item.Amount) _
                    .ToList()

            For Each expense As ExpenseItem In sortedList
                Dim blockDisplay As String = If(expense.BlockNumber.HasValue, $"Block {expense.BlockNumber}", "General")

                ' This assumes Amount scales with volume. For example, 50,000 at 1,000 t gives 50
                ' $/t. A zero base volume gives Infinity or NaN.
                Dim costPerUnit As Double = expense.Amount / currentVolume ' Convert to $ / ton of product
                dgvSelectToModify.Rows.Add(False, expense.Description, costPerUnit, blockDisplay)
            Next
        End If

        dgvSelectToModify.AllowUserToAddRows = False
        dgvSelectToModify.RowHeadersVisible = False
    End Sub

    Private Sub SetupSensitivityGrid(currentVolume As Double)
        dgvSensitivity.Columns.Clear()
        dgvSensitivity.Rows.Clear()

        ' COLUMN 0: Production Volume (Shows actual ton values)
        Dim volCol As New DataGridViewTextBoxColumn()
        volCol.Name = "Volume"
        volCol.HeaderText = "Production Volume (ton)"
        dgvSensitivity.Columns.Add(volCol)

        Dim percentChanges() As String = {"-20", "-10", "-5", "0", "5", "10", "20"}
        For Each pChange In percentChanges
            Dim newColumn As New DataGridViewTextBoxColumn()
            newColumn.Name = $"{pChange}"
            newColumn.HeaderText = $"{pChange} %"
            newColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvSensitivity.Columns.Add(newColumn)
        Next

        ' Labels row for the percentage changes
        dgvSensitivity.Rows.Add("", "-20%", "-10%", "-5%", "0%", "5%", "10%", "20%")

        ' Populate Volume in Rows 1 to 9 (TOP to BOTTOM: Low to High)
        For i As Integer = -4 To 4
            ' With a base of 1,000 t the rows run 62.5, 125 … 16,000 t. Values are floored at 1 t,
            ' so the label is never empty under "#.##".
            Dim multiplier As Double = Math.Pow(2, i)
            Dim volValue As Double = currentVolume * multiplier
            If volValue < 1 Then volValue = 1

            ' Add row and set value
            Dim volRowIndex As Integer = dgvSensitivity.Rows.Add()
            ' The " ton" suffix is stripped again before parsing, so this format and those parsers
            ' must match.
            dgvSensitivity.Rows(volRowIndex).Cells(0).Value = volValue.ToString("#.##") & " ton"

        Next

        'Formatting
        For i As Integer = 0 To dgvSensitivity.ColumnCount - 1
            dgvSensitivity.Columns(i).Width = 70
            ' Center the Value in Column
            dgvSensitivity.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Center the Header Text
            dgvSensitivity.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        dgvSensitivity.Columns(0).Width = 90
        dgvSensitivity.RowHeadersVisible = False

        ' Highlight the first column/row
        dgvSensitivity.Columns(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)
        dgvSensitivity.Rows(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)

    End Sub

    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        CalculateSensitivity2D()
    End Sub

    Private Sub CalculateSensitivity2D()
        ' With no packaging rows the grid stays blank. With rows but nothing ticked the total is
        ' 0, so every column shows the base margin.
        If dgvSelectToModify.Rows.Count = 0 Then Exit Sub

        ' 1. Get % Changes (Top Row of Sensitivity Grid)
        Dim percentChanges As New List(Of Double)

        ' Col 0 is the volume label, so start from Col 1
        For col As Integer = 1 To dgvSensitivity.Columns.Count - 1
            Dim pct As Double
            ' A label such as "-20%" becomes -0.2, and an unparsable label counts as 0%.
            If Double.TryParse(Replace(CStr(dgvSensitivity.Rows(0).Cells(col).Value), "%", "").Trim(), pct) Then
                percentChanges.Add(pct / 100.0)
            Else
                percentChanges.Add(0)
            End If
        Next

        ' Determine Target for Color Coding
        Dim targetDec As Double = 0
        ' A spinner value of 30 becomes 0.30, the same fraction scale as the cell values.
        Double.TryParse(CStr(nudTarget.Value), targetDec)
        targetDec = targetDec / 100.0

        ' 2. Get Baseline Ingredient Costs ($/Unit) from the left table (dgvSelectToModify)
        ' We assume these costs scale linearly with volume.
        Dim totalBaseCostPerUnit As Double = 0.0

        ' Sum up the cost of selected ingredients for each row
        For Each r As DataGridViewRow In dgvSelectToModify.Rows
            If r.IsNewRow Then Continue For

            ' Column 0 is the checkbox
            Dim isSelected As Boolean = False
            If r.Cells(0).Value IsNot Nothing Then Boolean.TryParse(r.Cells(0).Value.ToString(), isSelected)

            If isSelected Then
                ' Column 2 is "Current Cost ($ / ton of product)"
                totalBaseCostPerUnit += GetDoubleSafe(r.Cells(2).Value)
            End If
        Next

        ' 3. Fill The Grid (Vols Rows 1-9 x Price Cols 1-7)
        ' Outer Loop: Volume (Rows 1 to Count-1)
        For row As Integer = 1 To dgvSensitivity.Rows.Count - 1
            ' Get Volume
            Dim vol As Double = 0
            Dim volStr As String = CStr(dgvSensitivity.Rows(row).Cells(0).Value)
            If volStr IsNot Nothing AndAlso Double.TryParse(volStr.Replace(" ton", ""), vol) Then

                ' Update Base Stats for this Volume (Mass Balance & PnL)
                Form1.CalculateMassBalanceAndPnL(vol)
                Dim rev As Double = GlobalVariables.Revenue
                Dim baseCogs As Double = GlobalVariables.COGS

                For priceIdx As Integer = 0 To percentChanges.Count - 1
                    Dim pChange As Double = 1 + percentChanges(priceIdx)

                    ' Calculate New Cost for this Volume & Price Change
                    ' Assumes the selected cost scales linearly with Volume
                    Dim adjustedCogs As Double = baseCogs - (totalBaseCostPerUnit * vol) + (totalBaseCostPerUnit * vol * pChange)

                    ' Calculate Margin
                    Dim newMargin As Double = (rev - adjustedCogs - GlobalVariables.OperatingExpenses - GlobalVariables.Depreciation) / rev

                    Dim c As DataGridViewCell = dgvSensitivity.Rows(row).Cells(priceIdx + 1)
                    c.Value = newMargin
                    c.Style.Format = "P1"
                    If newMargin >= targetDec Then
                        c.Style.ForeColor = Color.Green
                    Else
                        c.Style.ForeColor = Color.Red
                    End If
                Next
            End If
        Next
    End Sub

    Private Function GetDoubleSafe(val As Object) As Double
        If val Is Nothing Then Return 0.0
        Dim d As Double
        If Double.TryParse(val.ToString(), d) Then Return d
        Return 0.0
    End Function

    Private Sub nudTarget_ValueChanged(sender As Object, e As EventArgs) Handles nudTarget.ValueChanged
        Dim targetDec As Double = CDbl(nudTarget.Value / 100D)
        For row As Integer = 1 To dgvSensitivity.Rows.Count - 1
            For col As Integer = 1 To dgvSensitivity.ColumnCount - 1
                ' CDbl turns an empty, not yet calculated cell into 0, so it is coloured as 0%.
                Dim val As Double = CDbl(dgvSensitivity.Rows(row).Cells(col).Value)
                If val >= targetDec Then
                    dgvSensitivity.Rows(row).Cells(col).Style.ForeColor = Color.Green
                Else
                    dgvSensitivity.Rows(row).Cells(col).Style.ForeColor = Color.Red
                End If
            Next
        Next
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        OfficeConnection.ExportGridClosedXml(dgvSelectToModify, "Pack Sensitivity", dgvSensitivity)
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click

        OfficeConnection.ExportToPowerPoint("Pack Sensitivity", dgvSelectToModify, dgvSensitivity, Nothing, Nothing)

    End Sub

    Private Sub ToolStripSaveScenario_Click(sender As Object, e As EventArgs) Handles ToolStripSaveScenario.Click
        If dgvSensitivity.SelectedCells.Count = 0 Then
            MessageBox.Show("Please select a margin cell in the sensitivity table first.",
                        "No Selection", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim selectedCell As DataGridViewCell = dgvSensitivity.SelectedCells(0)
        Dim rowIndex As Integer = selectedCell.RowIndex
        Dim colIndex As Integer = selectedCell.ColumnIndex

        ' Validate selection - should be in data area (not row 0 or column 0)
        If rowIndex < 1 OrElse colIndex < 1 Then
            MessageBox.Show("Please select a valid margin cell (not labels).",
                        "Invalid Selection", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' A cell that Calculate has not filled yet holds no margin to save.
        If selectedCell.Value Is Nothing Then
            MessageBox.Show("Please press Calculate first, then select a margin cell.",
                        "No Margin", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        ' Get volume from first column
        Dim volString As String = ""
        If rowIndex > 0 AndAlso dgvSensitivity.Rows(rowIndex).Cells(0).Value IsNot Nothing Then
            volString = dgvSensitivity.Rows(rowIndex).Cells(0).Value.ToString()
        End If
        volString = volString.Replace("ton", "").Trim()
        ' The label was written in the current culture, so it is read back in it.
        Dim clickedVolume As Double
        Double.TryParse(volString, clickedVolume)

        ' Get packaging cost change from top row
        Dim percentChange As String = ""
        If colIndex > 0 AndAlso dgvSensitivity.Rows(0).Cells(colIndex).Value IsNot Nothing Then
            percentChange = dgvSensitivity.Rows(0).Cells(colIndex).Value.ToString()
        End If
        ' Val reads "-20%" as -20, in percent points, not as a fraction.
        Dim clickedPercent As Double = Val(percentChange)

        ' Get the margin value from the clicked cell
        Dim margin As Double = Val(selectedCell.Value)

        ' Get selected packaging materials list
        Dim selectedMaterials As New List(Of String)
        For Each row As DataGridViewRow In dgvSelectToModify.Rows
            Dim isSelected As Boolean = False

            Dim cellValue As Object = row.Cells("Select").Value
            If cellValue IsNot Nothing AndAlso cellValue IsNot DBNull.Value Then
                isSelected = Convert.ToBoolean(cellValue)
            End If

            If isSelected Then
                selectedMaterials.Add(CStr(row.Cells("Pack Material").Value))
            End If
        Next

        Dim materialsList As String = If(selectedMaterials.Count > 0,
                                     String.Join(", ", selectedMaterials),
                                     "No Pack Materials selected")

        ' This call recomputes the shared results at the clicked volume, because running the
        ' calculation leaves them at the last row's volume.
        Form1.CalculateMassBalanceAndPnL(clickedVolume)

        ' Only check for positive operating profit, at base and in the selected cell
        If GlobalVariables.OperatingProfit <= 0 OrElse margin <= 0 Then
            MessageBox.Show("Scenario cannot be saved because the operating profit is zero or negative." & vbCrLf & "(Economic Modeling is done on positive ROI)", "Invalid Scenario", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Base values at the selected volume
        Dim baseRevenue As Double = GlobalVariables.Revenue
        Dim baseOpex As Double = GlobalVariables.OperatingExpenses

        ' Derive COGS from the selected margin
        Dim newCOGS As Double = baseRevenue * (1 - margin) - GlobalVariables.OperatingExpenses - GlobalVariables.Depreciation

        ' Create unique scenario name with volume and price change
        Dim scenario As New TEAScenario With {
            .Name = $"Packs Δ{clickedPercent:+0;-0;0}% @ {clickedVolume:N0}t ({Now:HHmmss})",
            .SourceForm = "AnalyzePacks",
            .Description = $"{clickedVolume:N0} t/yr | {clickedPercent:+0;-0;0}% change in {materialsList}",
            .Revenue = baseRevenue,
            .COGS = newCOGS,
            .OPEX = baseOpex,
            .Depreciation = GlobalVariables.Depreciation,
            .EquipmentInvestment = Math.Round(GlobalVariables.Depreciation * 10 - GlobalVariables.OtherInvestment * 1000, 0),
            .OtherInvestment = Math.Round(GlobalVariables.OtherInvestment * 1000, 0),
            .DateCreated = Now
        }

        ' Initialize scenarios list if needed
        If GlobalVariables.Scenarios Is Nothing Then
            GlobalVariables.Scenarios = New List(Of TEAScenario)
        End If

        ' Add scenario
        GlobalVariables.Scenarios.Add(scenario)

        MessageBox.Show($"Scenario saved: {scenario.Name}{vbCrLf}{scenario.Description}",
                    "Scenario Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
