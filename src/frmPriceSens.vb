Public Class frmPriceSens
    Private Sub frmPriceSens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Save Scenario is shown only when LicenseState.HasInvestors is true.
        ToolStripSaveScenario.Visible = LicenseState.HasInvestors
        ' 1. Get Baseline Volume (From Form1)
        Dim volume As Double = CDbl(Form1.showVolume.Value)
        ' The grids below read the shared model state, so the model is run at the baseline volume
        ' first.
        Form1.CalculateMassBalanceAndPnL(volume)

        ' 2. Load Ingredient List (Left Grid)
        LoadProductsForSensitivity(volume)

        ' 3. Setup Sensitivity Grid (Right Grid)
        SetupSensitivityGrid(volume)
    End Sub

    Private Sub LoadProductsForSensitivity(currentVolume As Double)
        dgvSelectToModify.Columns.Clear()
        dgvSelectToModify.Rows.Clear()

        ' Col 1: Checkbox
        Dim chk As New DataGridViewCheckBoxColumn
        chk.Name = "Select"
        chk.HeaderText = "Select"
        chk.Width = 60
        dgvSelectToModify.Columns.Add(chk)

        ' Col 2: Product Name
        Dim colProd As New DataGridViewTextBoxColumn
        colProd.Name = "Products"
        colProd.HeaderText = "Products"
        colProd.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvSelectToModify.Columns.Add(colProd)

        ' Col 3: Current Price
        Dim colPrice As New DataGridViewTextBoxColumn
        colPrice.HeaderText = "Current Sale Price ($ / ton of product)"
        colPrice.DefaultCellStyle.Format = "$#,##0"
        colPrice.Width = 120
        dgvSelectToModify.Columns.Add(colPrice)

        ' Col 4: Block Number
        Dim colBlock As New DataGridViewTextBoxColumn
        colBlock.HeaderText = "Block"
        colBlock.Width = 100
        dgvSelectToModify.Columns.Add(colBlock)

        ' Populate from Revenue Categories
        If GlobalVariables.CategoryExpenses.ContainsKey("Revenue") Then
            ' Filter: Exclude Startup items
            Dim revenueItems = GlobalVariables.CategoryExpenses("Revenue").
                           Where(Function(item) Not item.Description.TrimStart().StartsWith("Startup", StringComparison.OrdinalIgnoreCase)).
                           OrderByDescending(Function(item) item.Amount).
                           ToList()
            ' Products are listed by descending revenue, with Startup items excluded.
            For Each item In revenueItems
                ' Format Block Info

                Dim blockText As String = If(item.BlockNumber.HasValue, $"Block {item.BlockNumber}", "General")

                dgvSelectToModify.Rows.Add(
                    False,
                    item.Description,
                    item.Amount / currentVolume,
                    blockText
                )
            Next
        End If
        dgvSelectToModify.AllowUserToAddRows = False
        dgvSelectToModify.RowHeadersVisible = False

    End Sub

    Private Sub SetupSensitivityGrid(currentVolume As Double)
        dgvSensitivity.Columns.Clear()
        dgvSensitivity.Rows.Clear()

        ' 1. Col 0: Volume Labels
        Dim colVol As New DataGridViewTextBoxColumn
        colVol.Name = "Volume"
        colVol.HeaderText = "Production Volume (ton)"
        dgvSensitivity.Columns.Add(colVol)

        ' 2. Price Change Columns (Horizontal)
        Dim priceChanges() As String = {"-20", "-10", "-5", "0", "5", "10", "20"}

        For Each change In priceChanges
            Dim col As New DataGridViewTextBoxColumn
            col.Name = change
            col.HeaderText = change & " %"
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvSensitivity.Columns.Add(col)
        Next

        ' 3. Create Rows (Volume Variations)
        ' First Row: Price Variation Headers (Just for display logic)
        dgvSensitivity.Rows.Add("", "-20%", "-10%", "-5%", "0%", "5%", "10%", "20%")

        ' Rows for Volume Scenarios (1/16th of current up to 16 times current)
        For i As Integer = -4 To 4
            ' Nine rows double the volume each step, from 1/16 to 16 times the current volume. For
            ' example, 1,000 t gives 62.5, 125, 250 and so on up to 16,000.
            Dim v As Double = currentVolume * (2 ^ i) ' Volume / 16 up to * 16
            ' Volumes are floored at 1 ton.
            If v < 1 Then v = 1
            Dim r As Integer = dgvSensitivity.Rows.Add()
            ' The label is the only place the row's volume is kept. Calculation and scenario
            ' saving parse it back after removing " ton", so the suffix must stay in step. The
            ' two-decimal rounding is what they use, so 333 / 16 is run as 20.81.
            dgvSensitivity.Rows(r).Cells(0).Value = v.ToString("#.##") & " ton"
        Next

        ' Style Columns for center alignment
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
        ' If no product is checked, selectedBasePrice stays 0 and every price column gives the
        ' same margin.
        If dgvSelectToModify.Rows.Count = 0 Then Exit Sub

        ' 1. Get Price Variations from Columns
        Dim priceVariations As New List(Of Double)
        ' Price changes come from the text in row 0, not from the column names, so editing those
        ' labels changes the calculation. For example, "-20%" becomes -0.20, and text that fails
        ' to parse becomes 0.
        For i As Integer = 1 To dgvSensitivity.Columns.Count - 1
            Dim val As Double
            ' Header is like "-20%", parse properly
            If Double.TryParse(Replace(CStr(dgvSensitivity.Rows(0).Cells(i).Value), "%", "").Trim(), val) Then
                priceVariations.Add(val / 100)
            Else
                priceVariations.Add(0)
            End If
        Next

        ' 2. Get Target Margin
        Dim targetMargin As Double = 0
        ' A spinner value of 30 becomes 0.30 after the division below.
        Double.TryParse(nudTarget.Value, targetMargin)
        targetMargin /= 100

        ' 3. Calculate Base Revenue Impact (Only from Selected Items)
        ' We need to sum the revenue of selected items (adjusted for price) vs total Current Revenue
        ' to determine how selected items change the Total Revenue.
        Dim selectedBasePrice As Double = 0
        For Each row As DataGridViewRow In dgvSelectToModify.Rows
            If Not row.IsNewRow Then
                Dim selected As Boolean = False
                If row.Cells(0).Value IsNot Nothing Then Boolean.TryParse(row.Cells(0).Value.ToString(), selected)
                If selected Then
                    ' Accumulate Price of Selected Items
                    selectedBasePrice += GetDoubleSafe(row.Cells(2).Value)
                End If
            End If
        Next

        ' 4. Iterate Rows (Volumes)
        For r As Integer = 1 To dgvSensitivity.Rows.Count - 1
            Dim volText As String = CStr(dgvSensitivity.Rows(r).Cells(0).Value)
            Dim targetVolume As Double

            If volText IsNot Nothing AndAlso Double.TryParse(volText.Replace(" ton", ""), targetVolume) Then

                ' Each row reruns the model at its own volume. After the loop, the shared globals
                ' hold the last parsed row's volume, not the baseline.
                Form1.CalculateMassBalanceAndPnL(targetVolume)

                ' Base Total Logic:
                ' Actually we just need to iterate price variations
                ' NewRevenue = (TotalVol * NewPrice)
                ' NewPrice = OldPrice + (Selected * Change)

                Dim baseTotalRevenue As Double = GlobalVariables.Revenue
                Dim baseCOGS As Double = GlobalVariables.COGS

                ' Iterate Price Variations
                For c As Integer = 0 To priceVariations.Count - 1
                    Dim priceFactor As Double = 1 + priceVariations(c)

                    ' New Revenue Calculation:
                    ' NewTotal = CurrentTotal + (SelectedContribution * (Factor - 1))
                    Dim newTotalRevenue As Double = baseTotalRevenue - (selectedBasePrice * targetVolume) + (selectedBasePrice * targetVolume * priceFactor)

                    ' New Operating Margin
                    ' OpProfit = Revenue - COGS - OpEx - Depr
                    Dim marginPct As Double = (newTotalRevenue - baseCOGS - GlobalVariables.OperatingExpenses - GlobalVariables.Depreciation) / newTotalRevenue

                    ' Update Cell
                    Dim cell As DataGridViewCell = dgvSensitivity.Rows(r).Cells(c + 1)
                    ' A raw fraction is stored so the recolouring can convert it with CDbl. P1
                    ' only affects the display, so 0.253 shows as 25.3%.
                    cell.Value = marginPct
                    cell.Style.Format = "P1"

                    ' Color Coding
                    If marginPct >= targetMargin Then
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
        Dim d As Double
        If Double.TryParse(val.ToString(), d) Then Return d
        Return 0
    End Function

    Private Sub nudTarget_ValueChanged(sender As Object, e As EventArgs) Handles nudTarget.ValueChanged
        ' Recolor All Cells based on new Target
        For r As Integer = 1 To dgvSensitivity.Rows.Count - 1
            For c As Integer = 1 To dgvSensitivity.ColumnCount - 1
                ' Cells not calculated yet are empty and count as 0 here.
                Dim val As Double = CDbl(dgvSensitivity.Rows(r).Cells(c).Value)
                ' The target is compared as a fraction, the same rule CalculateSensitivity2D uses.
                If val >= CDbl(nudTarget.Value / 100) Then
                    dgvSensitivity.Rows(r).Cells(c).Style.ForeColor = Color.Green
                Else
                    dgvSensitivity.Rows(r).Cells(c).Style.ForeColor = Color.Red
                End If
            Next
        Next
    End Sub


    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        OfficeConnection.ExportGridClosedXml(dgvSelectToModify, "Products Price Sensitivity", dgvSensitivity)
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        OfficeConnection.ExportToPowerPoint("Products Price Sensitivity", dgvSelectToModify, dgvSensitivity, Nothing, Nothing)
    End Sub

    Private Sub ToolStripSaveScenario_Click(sender As Object, e As EventArgs) Handles ToolStripSaveScenario.Click
        ' Get the selected cell from sensitivity grid
        If dgvSensitivity.SelectedCells.Count = 0 Then
            MessageBox.Show("Please select a margin cell in the sensitivity table first.", "No Selection",
                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim selectedCell = dgvSensitivity.SelectedCells(0)
        Dim rowIndex = selectedCell.RowIndex
        Dim colIndex = selectedCell.ColumnIndex

        ' Ensure we're not selecting a label row/column
        If rowIndex < 1 OrElse colIndex < 1 Then
            MessageBox.Show("Please select a valid margin cell (not labels).", "Invalid Selection",
                       MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' A cell that Calculate has not filled yet holds no margin to save.
        If selectedCell.Value Is Nothing Then
            MessageBox.Show("Please press Calculate first, then select a margin cell.", "No Margin",
                       MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Get Volume from row label
        Dim volLabel As String = ""
        If rowIndex > 0 AndAlso dgvSensitivity.Rows(rowIndex).Cells(0).Value IsNot Nothing Then
            volLabel = dgvSensitivity.Rows(rowIndex).Cells(0).Value.ToString()
        End If
        volLabel = volLabel.Replace("ton", "").Trim()
        ' The label was written in the current culture, so it is read back in it.
        Dim vol As Double
        Double.TryParse(volLabel, vol)

        ' Get Price Variation from column header
        Dim priceVarLabel As String = ""
        If colIndex > 0 AndAlso dgvSensitivity.Rows(0).Cells(colIndex).Value IsNot Nothing Then
            priceVarLabel = dgvSensitivity.Rows(0).Cells(colIndex).Value.ToString()
        End If
        ' Val reads the leading number, so "-20%" stays in percent units as -20 for the name and
        ' description.
        Dim priceVar As Double = Val(priceVarLabel)

        ' Get the margin value from the selected cell
        Dim margin As Double = Val(selectedCell.Value)

        ' Collect selected products
        Dim selectedProducts As New List(Of String)
        For Each row As DataGridViewRow In dgvSelectToModify.Rows
            Dim isSelected As Boolean = False
            ' The lookups by "Select" and "Products" depend on the column names set in
            ' LoadProductsForSensitivity.
            Dim checkCell = row.Cells("Select").Value
            If checkCell IsNot Nothing AndAlso checkCell IsNot DBNull.Value Then
                isSelected = Convert.ToBoolean(checkCell)
            End If

            If isSelected Then
                selectedProducts.Add(CStr(row.Cells("Products").Value))
            End If
        Next

        ' Create description
        Dim productsDesc As String = If(selectedProducts.Count > 0,
            String.Join(", ", selectedProducts),
            "No Products selected")

        ' Recalculate with the actual target volume to get the revenue components
        Form1.CalculateMassBalanceAndPnL(vol)

        ' Validate that operating profit is positive before saving, at base and in the selected cell
        If GlobalVariables.OperatingProfit <= 0 OrElse margin <= 0 Then
            MessageBox.Show("Scenario cannot be saved because the operating profit is zero or negative." & vbCrLf &
                       "(Economic Modeling is done on positive ROI)",
                       "Invalid Scenario", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Back-solves the revenue that would give the selected margin against this volume's costs,
        ' since margin = 1 - costs / revenue. For example, costs of 700,000 at a margin of 0.30
        ' give 1,000,000.
        Dim revVal As Double = ((GlobalVariables.COGS + GlobalVariables.OperatingExpenses + GlobalVariables.Depreciation) / (1 - margin))

        ' Create Scenario
        Dim scenario As New TEAScenario With {
        .Name = $"Prods Δ{priceVar:+0;-0;0}% @ {vol:N0}t ({Now:HHmmss})",
        .SourceForm = "AnalyzeProducts",
        .Description = $"{vol:N0} t/yr | {priceVar:+0;-0;0}% change in {productsDesc}",
        .Revenue = revVal,
        .COGS = GlobalVariables.COGS,
        .OPEX = GlobalVariables.OperatingExpenses,
        .Depreciation = GlobalVariables.Depreciation,
        .EquipmentInvestment = Math.Round((GlobalVariables.Depreciation * 10) - (GlobalVariables.OtherInvestment * 1000), 0),
        .OtherInvestment = Math.Round((GlobalVariables.OtherInvestment * 1000), 0),
        .DateCreated = Now
    }

        ' Save to Global List
        If GlobalVariables.Scenarios Is Nothing Then
            ' The list is created on the first save.
            GlobalVariables.Scenarios = New List(Of TEAScenario)
        End If
        GlobalVariables.Scenarios.Add(scenario)

        MessageBox.Show($"Scenario saved: {scenario.Name}" & vbCrLf & scenario.Description,
                   "Scenario Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ToolStripSaveScenario_Click_1(sender As Object, e As EventArgs)

    End Sub
End Class
