' Builds the investor view of the techno-economic scenarios held in GlobalVariables.Scenarios: a
' scenario table, a P&L grid, an ROI sensitivity table with a tornado chart, a year-by-year
' cash-flow grid with NPV/IRR and a cumulative-cash chart, and a Monte Carlo ROI histogram. On
' load it seeds a base case if the list is empty, fills the scenario table and shows the first
' scenario through ShowScenario, which fills each view in turn. The cash-flow grid is the shared
' working state: the ramp settings, the fund-raising box and user edits write into it,
' RecalculateCashflow derives the profit and cash rows from it, and the NPV/IRR labels and the
' cash chart read it back. _currentScenario records which scenario the grid currently holds.
' Scenario comparison reloads the grid once per ticked scenario to collect chart series, and the
' Monte Carlo run parses its base values back out of the P&L grid text.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Globalization

Public Class frmInvestorHub

    ''' <summary>
    ''' One generator for the whole form, shared by RandNormal and RandUniform, so every draw in a
    ''' Monte Carlo run advances the same random sequence.
    ''' </summary>
    Private ReadOnly RndGen As New Random()

    Private Sub frmInvestorHub_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'If no scenarios exist yet, add a default "Base Case"
        If GlobalVariables.Scenarios Is Nothing OrElse GlobalVariables.Scenarios.Count = 0 Then
            ' OtherInvestment is scaled by 1000, and EquipmentInvestment is set so that equipment
            ' plus other always equals ten times Depreciation; e.g. Depreciation 50,000 gives a
            ' total capital investment of 500,000 whatever OtherInvestment holds.
            Dim baseScenario As New TEAScenario With {
            .Name = "Base Case",
            .Description = "Auto-generated from current global project values",
            .SourceForm = "Global Variables",
            .Revenue = GlobalVariables.Revenue,
            .COGS = GlobalVariables.COGS,
            .OPEX = GlobalVariables.OperatingExpenses,
            .Depreciation = GlobalVariables.Depreciation,
            .OtherInvestment = GlobalVariables.OtherInvestment * 1000,
            .EquipmentInvestment = (GlobalVariables.Depreciation * 10) - (GlobalVariables.OtherInvestment * 1000)
        }
            ' Both a Nothing list and an empty list are replaced with a fresh list, so after this
            ' block the base case sits at index 0.
            GlobalVariables.Scenarios = New List(Of TEAScenario)
            GlobalVariables.Scenarios.Add(baseScenario)
        End If

        ' Mono parses "2,300,000" back when a cell is left untouched (see frmIngredients.EditStoredValue).
        If Type.GetType("Mono.Runtime") IsNot Nothing Then frmIngredients.EditStoredValue(dgvCashflow)
        ' The table is filled before any scenario is shown, so _currentScenario is still Nothing
        ' here and the CellValueChanged events raised by pre-ticking rows return early instead of
        ' building comparison series.
        PopulateScenarioGrid()

        'Automatically load the first scenario (if any)
        If GlobalVariables.Scenarios.Count > 0 Then
            ' Showing scenario 0 fills the P&L, sensitivity and cash-flow views and then builds
            ' the comparison overlay for whatever rows are ticked.
            ShowScenario(GlobalVariables.Scenarios(0))
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds columns and rows from scratch on every call; row i is filled from Scenarios(i) in
    ''' list order, and CellClick, DeleteScenario_Click and the comparison handler all rely on that
    ''' row-to-list alignment.
    ''' </summary>
    Private Sub PopulateScenarioGrid()
        dgvScenarios.Columns.Clear()
        dgvScenarios.Rows.Clear()

        ' Let columns expand to fill the width
        dgvScenarios.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

        ' Add columns
        dgvScenarios.Columns.Add("Name", "Scenario")
        dgvScenarios.Columns.Add("SourceForm", "Source")
        dgvScenarios.Columns.Add("Description", "Description")
        dgvScenarios.Columns.Add("Revenue", "Revenue ($K)")
        dgvScenarios.Columns.Add("COGS", "COGS ($K)")
        dgvScenarios.Columns.Add("OPEX", "OPEX ($K)")
        dgvScenarios.Columns.Add("Depreciation", "Depreciation ($K)")
        dgvScenarios.Columns.Add("CapEx", "Capital Expenses ($K)")

        Dim includeCol As New DataGridViewCheckBoxColumn With {
            .Name = "Include",
            .HeaderText = "Compare",
            .Width = 60
        }
        dgvScenarios.Columns.Add(includeCol)

        ' Disable editing except for the checkbox column
        For Each col As DataGridViewColumn In dgvScenarios.Columns
            ' Only the Compare checkbox stays editable; every other column shows derived values.
            col.ReadOnly = (col.Name <> "Include")
        Next

        ' Delete scenario context menu
        Dim ctxMenu As New ContextMenuStrip()
        ' The grid gets a new context menu on each rebuild, with deletion wired to
        ' DeleteScenario_Click.
        ctxMenu.Items.Add("Delete Scenario", Nothing, AddressOf DeleteScenario_Click)
        dgvScenarios.ContextMenuStrip = ctxMenu

        ' Fill rows
        For Each s In GlobalVariables.Scenarios
            ' Money columns are divided by 1000 and rounded to whole thousands, e.g. Revenue
            ' 2,345,600 shows as 2346; the CapEx column is equipment plus other investment.
            dgvScenarios.Rows.Add(
            s.Name, s.SourceForm, s.Description,
            Math.Round(s.Revenue / 1000, 0),
            Math.Round(s.COGS / 1000, 0),
            Math.Round(s.OPEX / 1000, 0),
            Math.Round(s.Depreciation / 1000, 0),
            Math.Round((s.EquipmentInvestment + s.OtherInvestment) / 1000, 0)
        )
        Next

        ' Pre-check up to the first 5 rows
        For i As Integer = 0 To Math.Min(5, dgvScenarios.Rows.Count) - 1
            ' Math.Min caps the loop at the row count, so with three scenarios only rows 0 to 2
            ' are ticked; each assignment raises CellValueChanged.
            dgvScenarios.Rows(i).Cells("Include").Value = True
        Next

        dgvScenarios_CellValueChanged(dgvScenarios, New System.Windows.Forms.DataGridViewCellEventArgs(0, 0))
    End Sub


    Private Sub dgvScenarios_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvScenarios.CellClick

        Dim index As Integer = e.RowIndex
        ' A header click gives RowIndex -1, and any row past the end of the list is ignored, so
        ' only rows that map onto a scenario are shown.
        If index < 0 OrElse index >= GlobalVariables.Scenarios.Count Then Exit Sub
        ShowScenario(GlobalVariables.Scenarios(index))
    End Sub


    ''' <summary>
    ''' Removes the selected scenario after a Yes/No confirmation; when only one scenario is left
    ''' the handler returns at once, so the list is never emptied from here.
    ''' </summary>
    Private Sub DeleteScenario_Click(sender As Object, e As EventArgs)
        ' Never delete the last one
        If GlobalVariables.Scenarios.Count = 1 Then Exit Sub

        If dgvScenarios.SelectedRows.Count = 0 Then Exit Sub

        ' Only the first selected row is used; its grid index is also its list index.
        Dim index As Integer = dgvScenarios.SelectedRows(0).Index
        If index < 0 OrElse index >= GlobalVariables.Scenarios.Count Then Exit Sub

        Dim name As String = GlobalVariables.Scenarios(index).Name
        If MessageBox.Show($"Delete scenario '{name}'?",
                       "Confirm Delete",
                       MessageBoxButtons.YesNo,
                       MessageBoxIcon.Warning) = DialogResult.Yes Then

            ' The list entry and the grid row are removed at the same index so that later rows
            ' stay aligned with their scenarios.
            GlobalVariables.Scenarios.RemoveAt(index)
            dgvScenarios.Rows.RemoveAt(index)
        End If
    End Sub


    ''' <summary>
    ''' A checkbox cell keeps its new value pending until the edit is committed; committing as soon
    ''' as it turns dirty makes CellValueChanged fire on the click itself.
    ''' </summary>
    Private Sub dgvScenarios_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvScenarios.CurrentCellDirtyStateChanged
        If dgvScenarios.IsCurrentCellDirty Then
            dgvScenarios.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the comparison chart when a Compare tick changes, but only after a scenario has
    ''' been shown (_currentScenario set) and only for the Include column.
    ''' </summary>
    Private Sub dgvScenarios_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvScenarios.CellValueChanged
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso _currentScenario IsNot Nothing AndAlso
       dgvScenarios.Columns(e.ColumnIndex).Name = "Include" Then

            ' If(value, False) treats a checkbox that was never set (Nothing) as unticked.
            Dim hasIncluded As Boolean = dgvScenarios.Rows.
                                     Cast(Of DataGridViewRow)().
                                     Any(Function(r) CBool(If(r.Cells("Include").Value, False)))

            ' Each ticked scenario's cash series is built through the cash grid in turn, then the
            ' current scenario is loaded back and the chart shows the ticked series instead.
            Dim current As TEAScenario = _currentScenario
            Dim ticked As New List(Of Series)
            For Each r As DataGridViewRow In dgvScenarios.Rows
                If CBool(If(r.Cells("Include").Value, False)) Then
                    ' Each call replaces _currentScenario, rebuilds and recalculates dgvCashflow
                    ' for that scenario, and UpdateCashChartFromGrid leaves exactly one fresh
                    ' series at index 0, which is captured on the next line.
                    LoadCashflowFromScenario(GlobalVariables.Scenarios(r.Index), 5)
                    ticked.Add(chCashComp.Series(0))
                End If
            Next
            ' Reloading the shown scenario restores the grid, the NPV/IRR labels and
            ' _currentScenario after the loop; with nothing ticked, the single series drawn by
            ' this reload is what stays on the chart.
            LoadCashflowFromScenario(current, 5)
            If hasIncluded Then chCashComp.Series.Clear()
            For Each t In ticked
                ' Clearing the fixed blue set by UpdateCashChartFromGrid lets the chart assign its
                ' own palette colours, so overlaid scenarios are drawn in different colours.
                t.Color = Color.Empty
                chCashComp.Series.Add(t)
            Next
        End If
    End Sub



    ''' <summary>
    ''' Fills the views in order: P&amp;L grid first (RunMonteCarlo later reads it back), then
    ''' sensitivity, then the five-year cash flow, then the comparison overlay, which has to follow
    ''' because it reloads the cash-flow grid itself.
    ''' </summary>
    Private Sub ShowScenario(s As TEAScenario)
        If s Is Nothing Then Exit Sub

        UpdateBaseGridsFromScenario(s)
        RunSensitivityAnalysis(s)
        LoadCashflowFromScenario(s, 5) ' Always load 5 years
        ' The Include column index and row 0 are passed so the handler's column test passes and
        ' the overlay is rebuilt for the newly shown scenario.
        dgvScenarios_CellValueChanged(dgvScenarios, New DataGridViewCellEventArgs(dgvScenarios.Columns("Include").Index, 0))
    End Sub

    ''' <summary>
    ''' Values are stored as N0 text; RunMonteCarlo parses them back by matching label text, so each
    ''' label must keep containing the word it is looked up by ("Revenue", "COGS", "Operating
    ''' Expenses", "Depreciation", "Total Capital Investment").
    ''' </summary>
    Private Sub UpdateBaseGridsFromScenario(s As TEAScenario)
        dgvPnL.Rows.Clear()
        dgvPnL.Rows.Add("Annual Revenue", s.Revenue.ToString("N0"))
        dgvPnL.Rows.Add("Equipment Investment", s.EquipmentInvestment.ToString("N0"))
        dgvPnL.Rows.Add("Other Capital Investments", s.OtherInvestment.ToString("N0"))
        dgvPnL.Rows.Add("Total Capital Investment", (s.EquipmentInvestment + s.OtherInvestment).ToString("N0"))
        dgvPnL.Rows.Add("Annual COGS Expenses", s.COGS.ToString("N0"))
        dgvPnL.Rows.Add("Annual Operating Expenses", s.OPEX.ToString("N0"))
        dgvPnL.Rows.Add("Depreciation", s.Depreciation.ToString("N0"))
        ' Operating profit here subtracts depreciation, the same profit ComputeROIWithFactor uses;
        ' the cash-flow Profit row leaves depreciation out.
        dgvPnL.Rows.Add("Operating Profit", (s.Revenue - s.COGS - s.OPEX - s.Depreciation).ToString("N0"))
        ' This ROI comes from the scenario object itself, not from ComputeROIWithFactor.
        dgvPnL.Rows.Add("ROI (%)", s.ROI.ToString("N1"))

    End Sub


    ''' <summary>
    ''' For each driver, ROI is recomputed with that driver alone at 90% and 110%; e.g. Revenue
    ''' 1,000,000, COGS 400,000, OPEX 200,000, Depreciation 100,000 and CapEx 1,000,000 give base
    ''' 30.0, Revenue low 20.0 and high 40.0, COGS low 34.0 and high 26.0.
    ''' </summary>
    Private Sub RunSensitivityAnalysis(s As TEAScenario)
        dgvSensitivity.Rows.Clear()

        ' An empty variable name matches no Case in ComputeROIWithFactor, so this is the unscaled
        ' ROI.
        Dim baseROI = ComputeROIWithFactor("", 1.0, s)

        Dim variables = {"Revenue", "COGS", "OPEX", "Depreciation"}

        For Each varName In variables

            ' -10 % case
            Dim roiLow = ComputeROIWithFactor(varName, 0.9, s)
            ' +10 % case
            Dim roiHigh = ComputeROIWithFactor(varName, 1.1, s)

            ' Differences relative to base
            Dim deltaLow = roiLow - baseROI
            Dim deltaHigh = roiHigh - baseROI

            ' The last column, deltaHigh minus deltaLow, reduces to roiHigh minus roiLow: 20.0 for
            ' Revenue and -8.0 for COGS in the example above.
            dgvSensitivity.Rows.Add(
            varName,
            Format(baseROI, "0.0"),
            Format(roiLow, "0.0"),
            Format(roiHigh, "0.0"),
            Format((deltaHigh - deltaLow), "0.0")
        )
        Next
        UpdateSensitivityChart()
    End Sub

    ''' <summary>
    ''' Builds the tornado chart from the text in dgvSensitivity rather than from the scenario, so
    ''' it must run after RunSensitivityAnalysis has filled the rows.
    ''' </summary>
    Private Sub UpdateSensitivityChart()
        If chartSensitivity Is Nothing OrElse dgvSensitivity.Rows.Count = 0 Then
            Exit Sub
        End If

        ' 1. Collect latest sensitivity data
        Dim items As New List(Of (Variable As String, LowDiff As Double, HighDiff As Double, Proxy As Double))()
        For Each row As DataGridViewRow In dgvSensitivity.Rows
            ' Rows with no driver name are skipped.
            If row.Cells(0).Value Is Nothing Then Continue For

            Dim varName As String = row.Cells(0).Value.ToString()
            ' CDbl re-reads the "0.0" text in the culture it was written in, so the chart works at
            ' one-decimal precision.
            Dim baseROI As Double = CDbl(row.Cells(1).Value)
            Dim roiLow0_9 As Double = CDbl(row.Cells(2).Value)    ' ROI at -10%
            Dim roiHigh1_1 As Double = CDbl(row.Cells(3).Value)   ' ROI at +10%

            ' Difference from base
            Dim lowDelta As Double = roiLow0_9 - baseROI     ' Δ ROI for –10 %
            Dim highDelta As Double = roiHigh1_1 - baseROI    ' Δ ROI for +10 %

            ' A driver is ranked by its larger one-sided move, and items are then sorted on this
            ' in descending order; in the example, Revenue (10) comes before COGS (4), OPEX (2)
            ' and Depreciation (1).
            Dim proxy As Double = Math.Max(Math.Abs(lowDelta), Math.Abs(highDelta))
            items.Add((varName, lowDelta, highDelta, proxy))
        Next

        ' 2. Sort by influence (largest total move first)
        items = items.OrderByDescending(Function(t) t.Proxy).ToList()

        ' 3. Build tornado: low & high series with side-by-side = False
        chartSensitivity.Series.Clear()
        chartSensitivity.Titles.Clear()
        chartSensitivity.Titles.Add("ROI Sensitivity Tornado Chart (what if a driver changes by +10% or -10%)")
        With chartSensitivity.ChartAreas(0)
            .AxisY.Title = "Δ ROI (%)"
            .AxisX.Title = "ROI Drivers"
            .AxisX.MajorGrid.Enabled = False
            .AxisY.MajorGrid.LineColor = Color.LightGray
            .AxisX.Crossing = 0     ' Zero line
            .AxisX.IsReversed = True   ' Largest on top
            .AxisY.LabelStyle.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        End With

        Dim sLow As New Series("−10%") With {
        .ChartType = SeriesChartType.Bar}
        sLow.IsValueShownAsLabel = True
        sLow.Color = Color.IndianRed

        Dim sHigh As New Series("+10%") With {
        .ChartType = SeriesChartType.Bar}
        sHigh.IsValueShownAsLabel = True
        sHigh.Color = Color.SeaGreen

        'Do Not draw side by side!
        sLow("DrawSideBySide") = "False"
        sHigh("DrawSideBySide") = "False"

        chartSensitivity.Series.Add(sLow)
        chartSensitivity.Series.Add(sHigh)

        ' 4. Add data  (X = rank, Y = Δ ROI)
        Dim idx As Integer = 0
        For Each t In items
            ' X is the rank, 1 for the largest mover, and the driver name is attached as the axis
            ' label of the low point only, which labels that slot for both series.
            sLow.Points.AddXY(idx + 1, t.LowDiff)
            sHigh.Points.AddXY(idx + 1, t.HighDiff)

            ' Draw label placing accordingly
            sLow.Points(idx).AxisLabel = " " & t.Variable
            idx += 1
        Next

        ' 5. Legend configuration
        chartSensitivity.Legends.Clear()
        chartSensitivity.Legends.Add(New Legend("TornadoLegend") With {.Docking = Docking.Bottom, .Alignment = StringAlignment.Center})
        sLow.Legend = "TornadoLegend"
        sHigh.Legend = "TornadoLegend"

        sLow.LabelFormat = "0.0"
        sHigh.LabelFormat = "0.0"

        ' 6. Axes formatting
        chartSensitivity.ChartAreas(0).RecalculateAxesScale()
    End Sub

    ''' <summary>
    ''' Scales only the named driver by factor, then returns operating profit (after depreciation)
    ''' as a percentage of equipment plus other investment; an unrecognised name leaves every value
    ''' unscaled.
    ''' </summary>
    Private Function ComputeROIWithFactor(
        variable As String,
        factor As Double,
        s As TEAScenario
    ) As Double

        Dim rev = s.Revenue
        Dim cogs = s.COGS
        Dim opex = s.OPEX
        Dim dep = s.Depreciation

        Select Case variable
            Case "Revenue" : rev *= factor
            Case "COGS" : cogs *= factor
            Case "OPEX" : opex *= factor
            Case "Depreciation" : dep *= factor
        End Select

        Dim totalCapEx = s.EquipmentInvestment + s.OtherInvestment
        Dim netProfit = rev - cogs - opex - dep

        Dim roi As Double
        ' With zero capital investment ROI is reported as 0 rather than dividing by zero.
        If totalCapEx = 0 Then
            roi = 0.0
        Else
            roi = netProfit / totalCapEx * 100
        End If
        Return roi
    End Function


    ''' <summary>
    ''' Recreates the cash-flow grid: one Double column per year from 0 to numYears and one fixed
    ''' row per CashflowRow value; anything previously in the grid is discarded.
    ''' </summary>
    Private Sub InitCashflowGrid(numYears As Integer)
        With dgvCashflow
            '1) No row adding / deleting
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnEnter

            ' 2.  (Re)create columns for years 0 .. numYears
            .CancelEdit() ' Mono's Clear fails while a cell is in edit (EditOnEnter keeps one there)
            .Columns.Clear()
            .Rows.Clear()

            ' numYears 5 gives six columns, Year0 to Year5; column index equals year number
            ' throughout the form.
            For year As Integer = 0 To numYears
                Dim col As New DataGridViewTextBoxColumn()
                col.Name = "Year" & year.ToString()
                col.HeaderText = "Year " & year.ToString()
                col.DefaultCellStyle.Format = "N0"      ' no decimals, e.g. 12 300
                col.ValueType = GetType(Double)
                col.Width = 90
                .Columns.Add(col)
            Next

            ' 3.  Add fixed rows in the order defined by CashflowRow enum
            .RowCount = [Enum].GetValues(GetType(CashflowRow)).Length
            ' The row count comes from the enum, and rows are addressed by casting enum values to
            ' Integer, so the enum values must stay 0 to 7 in row order.
            .RowHeadersWidth = 220
            ' Give each row a tidy header (same order as enum!)
            .Rows(CInt(CashflowRow.Revenue)).HeaderCell.Value = "Revenue"
            .Rows(CInt(CashflowRow.Expenses)).HeaderCell.Value = "Expenses (COGS + OPEX)"
            .Rows(CInt(CashflowRow.Profit)).HeaderCell.Value = "Profit (Without Depreciation)"
            .Rows(CInt(CashflowRow.Capex)).HeaderCell.Value = "Capital Investment"
            .Rows(CInt(CashflowRow.Adjustments)).HeaderCell.Value = "Other Expenses, Taxes, Adjust."
            .Rows(CInt(CashflowRow.FundRaising)).HeaderCell.Value = "Fund Raising"
            .Rows(CInt(CashflowRow.CashBeginning)).HeaderCell.Value = "Cash – Beginning of Period"
            .Rows(CInt(CashflowRow.CashEnd)).HeaderCell.Value = "Cash – End of Period"

            ' 4.  Lock rows: Revenue, Expenses, Profit, CashBeginning, CashEnd
            For Each r As DataGridViewRow In .Rows
                ' Every row is locked first, then only Capital Investment, Adjustments and Fund
                ' Raising are reopened for user input; the rest are computed by
                ' RecalculateCashflow.
                r.ReadOnly = True
            Next
            .Rows(CInt(CashflowRow.Capex)).ReadOnly = False         ' free input for each year
            .Rows(CInt(CashflowRow.Adjustments)).ReadOnly = False
            .Rows(CInt(CashflowRow.FundRaising)).ReadOnly = False
            ' Mono began an edit on Revenue / Year 0 as the rows were added, before it was read-only.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then .CancelEdit()

            ' 5.  Initialise empty numeric formatting
            '    (already set through .DefaultCellStyle but enforce anyway)
            Dim numFmt = "N0"
            For Each r As DataGridViewRow In .Rows
                r.DefaultCellStyle.Format = numFmt
            Next
        End With
    End Sub

    ''' <summary>
    ''' The scenario whose values the cash-flow grid currently holds; set only by
    ''' LoadCashflowFromScenario, and during comparison it briefly points to each ticked scenario in
    ''' turn.
    ''' </summary>
    Private _currentScenario As TEAScenario

    ''' <summary>
    ''' Writes ramped revenue and expenses into years 1..N of the grid from the scenario's annual
    ''' values and the four ramp text boxes; year 0 is always zero.
    ''' </summary>
    Private Sub ApplyRevenueExpenseRamp()
        If _currentScenario Is Nothing Then Exit Sub
        If dgvCashflow.Columns.Count = 0 Then Exit Sub

        ' --- Pull base revenue & expenses from scenario ---
        Dim baseRevenue As Double = _currentScenario.Revenue
        Dim baseExpenses As Double = _currentScenario.COGS + _currentScenario.OPEX

        ' --- Start % (0–100 -> 0–1) ---
        Dim revStartPct As Double = 0
        Dim expStartPct As Double = 0

        ' TryParse leaves 0 when the text is not a number, so a blank start percentage means 0%,
        ' and the clamp keeps values within 0 to 100.
        Double.TryParse(txtRevStartPct.Text, revStartPct)
        ' clamp between 0 and 100
        revStartPct = Math.Max(0, Math.Min(100, revStartPct)) / 100.0

        Double.TryParse(txtExpStartPct.Text, expStartPct)
        expStartPct = Math.Max(0, Math.Min(100, expStartPct)) / 100.0

        ' --- Full-year settings ---
        Dim revFullYear As Integer = 1
        Dim expFullYear As Integer = 1

        ' A blank or invalid full-year entry parses as 0 and is raised to 1, which GetRampFactor
        ' treats as no ramp (full value from year 1).
        Integer.TryParse(txtRevFullYear.Text, revFullYear)
        If revFullYear < 1 Then revFullYear = 1

        Integer.TryParse(txtExpFullYear.Text, expFullYear)
        If expFullYear < 1 Then expFullYear = 1

        ' --- Year 0 should stay 0 for both revenue and expenses ---
        dgvCashflow(0, CInt(CashflowRow.Revenue)).Value = 0.0
        ' Year 0 carries only investment and funding, so revenue and expenses are forced to zero
        ' there.
        dgvCashflow(0, CInt(CashflowRow.Expenses)).Value = 0.0

        ' --- Fill years 1..N ---
        For year As Integer = 1 To dgvCashflow.Columns.Count - 1

            ' Revenue “adoption” factor
            Dim revFactor As Double = GetRampFactor(year, revStartPct, revFullYear)

            ' Expenses “build factor” (if not specified, mirror revenue ramp (excluding zero))
            Dim expFactor As Double = GetRampFactor(year, expStartPct, expFullYear)
            ' A zero expense factor is replaced by the revenue factor; e.g. expense start 0% with
            ' full year 3 gives 0 in year 1, so year 1 expenses follow the revenue factor, while
            ' year 2 keeps its own 0.5.
            If revFactor > 0 AndAlso expFactor = 0 Then
                ' Expenses mirror revenue ramp if expenses ramp wasn't explicitly set
                expFactor = revFactor
            End If

            ' Scenario revenue/expenses scaled by the factors
            Dim revenueValue As Double = baseRevenue * revFactor
            Dim expenseValue As Double = baseExpenses * expFactor

            dgvCashflow(year, CInt(CashflowRow.Revenue)).Value = revenueValue
            dgvCashflow(year, CInt(CashflowRow.Expenses)).Value = expenseValue
        Next
    End Sub
    ''' <summary>
    ''' Resets the cash-flow grid for a scenario: rebuilds the layout, applies the ramp, puts all
    ''' capital investment in year 0, zeroes adjustments, places the fund-raising amount in year 0,
    ''' then recalculates the derived rows, metrics and chart; any user edits in the grid are lost.
    ''' </summary>
    Public Sub LoadCashflowFromScenario(scenario As TEAScenario, numYears As Integer)
        _currentScenario = scenario

        ' The grid has to exist before the ramp and the fixed rows are written into it, and
        ' _currentScenario has to be set first because ApplyRevenueExpenseRamp reads it.
        InitCashflowGrid(numYears)   ' rebuild columns (0..numYears) and rows + formatting

        ' ----- Read scenario base values -----
        Dim baseRev As Double = scenario.Revenue
        Dim baseExp As Double = scenario.COGS + scenario.OPEX
        Dim baseInvest As Double = scenario.EquipmentInvestment + scenario.OtherInvestment

        ' ----- Revenue & expenses across all years (ramped by start % / full-year input) -----
        ApplyRevenueExpenseRamp()

        ' ----- Initial investment in year 0 -----
        dgvCashflow(0, CInt(CashflowRow.Capex)).Value = baseInvest
        ' All capital investment lands in year 0; later years start at zero and can be edited by
        ' the user.
        For col = 1 To dgvCashflow.Columns.Count - 1
            dgvCashflow(col, CInt(CashflowRow.Capex)).Value = 0.0
        Next

        ' Other expenses zero by default
        For col = 0 To dgvCashflow.Columns.Count - 1
            dgvCashflow(col, CInt(CashflowRow.Adjustments)).Value = 0.0
        Next

        ' Fund raising: assume all funding happens at start
        Dim fundAmt As Double = 0
        ' The box is read in thousands, so 500 becomes 500,000; text that is not a number gives 0.
        Double.TryParse(txtFundRaising.Text, fundAmt)  ' Textbox is in thousand dollars
        fundAmt *= 1000
        dgvCashflow(0, CInt(CashflowRow.FundRaising)).Value = fundAmt
        For col = 1 To dgvCashflow.Columns.Count - 1
            dgvCashflow(col, CInt(CashflowRow.FundRaising)).Value = 0.0
        Next

        ' ----- Beginning cash row -----
        ' Initialise cash to 0 for all years
        dgvCashflow(0, CInt(CashflowRow.CashBeginning)).Value = 0.0
        ' All beginning-cash cells start at zero; RecalculateCashflow overwrites years 1..N with
        ' the previous year's end cash and leaves year 0 at 0.
        For col = 0 To dgvCashflow.Columns.Count - 1
            dgvCashflow(col, CInt(CashflowRow.CashBeginning)).Value = 0.0
        Next

        ' ----- Auto-calculate profit, cash-end, NPV/IRR, etc. -----
        RecalculateCashflow()
    End Sub

    ''' <summary>
    ''' Any ramp field or the discount rate re-runs the ramp and the full recalculation; the
    ''' discount rate is only read inside UpdateFinancialMetrics, which the recalculation calls.
    ''' </summary>
    Private Sub txtRevStartPct_TextChanged(sender As Object, e As EventArgs) _
    Handles _
        txtExpFullYear.TextChanged,
        txtRevFullYear.TextChanged,
        txtExpStartPct.TextChanged,
        txtRevStartPct.TextChanged,
        txtDiscountRate.TextChanged

        If _currentScenario Is Nothing Then Exit Sub
        If dgvCashflow.Columns.Count = 0 Then Exit Sub

        ' Recalculate revenue & expenses with new start %
        ApplyRevenueExpenseRamp()

        ' Redo all dependent calculations (profit, cash, etc.)
        RecalculateCashflow()
    End Sub
    ''' <summary>
    ''' Derives the Profit, Cash-Beginning and Cash-End rows from the input rows, then refreshes
    ''' NPV/IRR and the cash chart, which both read the grid and so have to come last.
    ''' </summary>
    Private Sub RecalculateCashflow()
        If dgvCashflow.Columns.Count = 0 Then Exit Sub

        ' ---------- 1st pass: Profit for each year (excluding depreciation) ----------
        For col = 0 To dgvCashflow.Columns.Count - 1
            Dim rev As Double = GetCellValueAsDouble(col, CashflowRow.Revenue)
            Dim exp As Double = GetCellValueAsDouble(col, CashflowRow.Expenses)
            ' Profit is revenue minus expenses with no depreciation, because this grid tracks
            ' cash.
            Dim prof As Double = rev - exp
            dgvCashflow(col, CInt(CashflowRow.Profit)).Value = prof
        Next

        ' ---------- 2nd pass: Cash beginning/end calculations ----------
        For col = 0 To dgvCashflow.Columns.Count - 1

            ' --- Cash - Beginning of Year ---
            Dim beginCash As Double
            ' Columns are processed from left to right because each year's beginning cash is the
            ' end cash just written for the year before.
            If col = 0 Then
                ' Year 0 -> User input (no adjustment needed)
                beginCash = GetCellValueAsDouble(col, CashflowRow.CashBeginning)
            Else
                ' Other years -> prior year's Cash-End
                beginCash = GetCellValueAsDouble(col - 1, CashflowRow.CashEnd)
                ' Assign for display
                dgvCashflow(col, CInt(CashflowRow.CashBeginning)).Value = beginCash
            End If

            ' --- Cash – End of Year ---
            Dim prof = GetCellValueAsDouble(col, CashflowRow.Profit)  ' profit-excl-dep
            Dim capex = GetCellValueAsDouble(col, CashflowRow.Capex)
            Dim adj = GetCellValueAsDouble(col, CashflowRow.Adjustments)
            Dim fund = GetCellValueAsDouble(col, CashflowRow.FundRaising)

            ' E.g. year 0: begin 0, profit 0, fund 500,000, capex 800,000 gives end -300,000; year
            ' 1 with profit 200,000 then begins at -300,000 and ends at -100,000.
            Dim endCash = beginCash + prof + fund - adj - capex  ' subtract capex
            dgvCashflow(col, CInt(CashflowRow.CashEnd)).Value = endCash
        Next
        UpdateFinancialMetrics()

        ' Update the cashflow chart to reflect latest data
        UpdateCashChartFromGrid()
    End Sub

    ''' <summary>
    ''' Linear ramp from startPct in year 1 to 100% in fullYear; e.g. startPct 0.25 and fullYear 3
    ''' give 0.25, 0.625 and 1.0 for years 1, 2 and 3, and fullYear 1 ignores startPct entirely.
    ''' </summary>
    Private Function GetRampFactor(yearIndex As Integer, startPct As Double, fullYear As Integer) As Double
        ' yearIndex >= 1

        ' No ramp requested  -> always full scale
        If fullYear <= 1 Then
            Return 1.0
        End If

        ' At or before year 1 -> start at startPct
        If yearIndex <= 1 Then
            Return startPct
        End If

        ' From fullYear onwards -> 100%
        If yearIndex >= fullYear Then
            Return 1.0
        End If

        ' Between year1 and fullYear -> linear interpolation from startPct to 1.0
        Dim totalSteps As Integer = fullYear - 1
        Dim stepIndex As Integer = yearIndex - 1
        ' VB's / operator divides as Double even for two Integers, so the fraction is not
        ' truncated.
        Return startPct + (1.0 - startPct) * (stepIndex / totalSteps)
    End Function

    ''' <summary>
    ''' Reads a cash-flow cell as Double; empty, DBNull and non-numeric cells all count as 0, so
    ''' partly filled rows never stop a recalculation.
    ''' </summary>
    Private Function GetCellValueAsDouble(col As Integer, rowType As CashflowRow) As Double
        Dim r As Integer = CInt(rowType)
        Dim cell As DataGridViewCell = dgvCashflow(col, r)
        If cell Is Nothing OrElse cell.Value Is Nothing OrElse cell.Value Is DBNull.Value Then
            Return 0.0
        End If
        Dim d As Double
        ' Values are stored as Double and parsed back from ToString in the current culture, so the
        ' round trip uses the same number format both ways.
        If Double.TryParse(cell.Value.ToString(), d) Then
            Return d
        Else
            Return 0.0
        End If
    End Function
    ''' <summary>
    ''' Only the three input rows trigger a recalculation; edits elsewhere cannot occur because
    ''' those rows are read-only.
    ''' </summary>
    Private Sub dgvCashflow_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCashflow.CellEndEdit
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

        ' The row index is cast straight to CashflowRow, which depends on the enum matching the
        ' row order.
        Dim rowType = CType(e.RowIndex, CashflowRow)

        ' Only respond to user-editable rows: Capex, Adjustments, Fund raising
        If rowType = CashflowRow.Capex OrElse
       rowType = CashflowRow.Adjustments OrElse
       rowType = CashflowRow.FundRaising Then

            ' Normalise the cell value (numeric, 0 if blank/invalid)
            NormalizeNumericCell(e.ColumnIndex, e.RowIndex)

            ' Re-run the financial engine
            RecalculateCashflow()
        End If
    End Sub

    ''' <summary>
    ''' Replaces a cell's content with a Double, using 0 for blank or unparseable input, so that
    ''' later reads and the N0 format see a number.
    ''' </summary>
    Private Sub NormalizeNumericCell(col As Integer, row As Integer)
        Dim cell As DataGridViewCell = dgvCashflow(col, row)
        If cell Is Nothing Then Exit Sub

        Dim d As Double
        If cell.Value Is Nothing OrElse cell.Value Is DBNull.Value Then
            d = 0.0
        ElseIf Double.TryParse(cell.Value.ToString(), d) = False Then
            d = 0.0
        End If

        cell.Value = d   ' store as Double; the grid already sets N0 formatting
    End Sub

    ''' <summary>
    ''' Updates only the year-0 fund-raising cell from the box (in thousands) and recalculates;
    ''' later years keep their current values.
    ''' </summary>
    Private Sub txtFundRaising_TextChanged(sender As Object, e As EventArgs) _
    Handles txtFundRaising.TextChanged
        ' The box can change before any scenario has built the grid; with no columns there is
        ' nothing to write.
        If dgvCashflow.Columns.Count = 0 Then Exit Sub

        Dim amt As Double = 0
        Double.TryParse(txtFundRaising.Text, amt)  ' your textbox is in thousands
        amt *= 1000
        dgvCashflow(0, CInt(CashflowRow.FundRaising)).Value = amt

        RecalculateCashflow()
    End Sub

    ''' <summary>
    ''' Builds one cash flow per year and shows NPV and IRR; any exception ends up in a message box
    ''' rather than propagating out of the recalculation.
    ''' </summary>
    Private Sub UpdateFinancialMetrics()

        Try
            ' ---------- Build cash-flow list (Year0 + operating CF 1…n) ----------
            Dim flows As New List(Of Double)

            'Fund raising fully in year 0
            Dim fundAmt As Double = 0
            Double.TryParse(txtFundRaising.Text, fundAmt) ' textbox is in thousands
            fundAmt *= 1000
            ' Year 0 is the negated fund-raising amount from the box, not the grid's year-0 row;
            ' years 1..N are profit minus adjustments minus capex from the grid.
            flows.Add(-fundAmt)

            For col As Integer = 1 To dgvCashflow.Columns.Count - 1
                ' operating cash flow = profit (ex-dep) – other expenses – capex
                Dim prof As Double = GetCellValueAsDouble(col, CashflowRow.Profit)
                Dim capex As Double = GetCellValueAsDouble(col, CashflowRow.Capex)
                Dim ocf As Double = prof - GetCellValueAsDouble(col, CashflowRow.Adjustments) - capex
                flows.Add(ocf)
            Next
            ' NPV and IRR are only shown when the flows include both signs; all-zero flows also
            ' match the first test and show dashes.
            If flows.All(Function(c) c >= 0) OrElse flows.All(Function(c) c <= 0) Then
                lblNPV.Text = "NPV = —"
                lblIRR.Text = "IRR = —"
                Exit Sub
            End If
            ' ---------- NPV ----------
            Dim r As Double = 10            ' default
            ' The box holds a percentage, so 8 becomes 0.08; TryParse sets r to 0 on failure,
            ' which is why the fallback 0.10 is assigned explicitly.
            If Double.TryParse(txtDiscountRate.Text, r) Then
                r = r / 100                               ' convert % -> fraction
            Else
                r = 0.10
            End If

            Dim npv As Double = CalcNPV(r, flows)

            ' ---------- IRR ----------
            Dim irr As Double = CalcIRR(flows, 0.1)

            ' ---------- Display ----------
            lblNPV.Text = $"NPV = {npv:C0}"

            If Double.IsNaN(irr) Then
                lblIRR.Text = "IRR = —"      ' shows when no sign change
            Else
                lblIRR.Text = $"IRR = {irr:P2}"
            End If

        Catch ex As Exception
            MessageBox.Show("Error calculating NPV/IRR: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Discounts flow t by (1 + rate)^t, so year 0 is undiscounted; e.g. flows -1000, 600, 600 at
    ''' 0.10 give about -1000 + 545.45 + 495.87 = 41.32.
    ''' </summary>
    Private Function CalcNPV(discountRate As Double,
                         cashFlows As List(Of Double)) As Double
        Dim npv As Double = 0
        For t As Integer = 0 To cashFlows.Count - 1
            npv += cashFlows(t) / (1 + discountRate) ^ t
        Next
        Return npv
    End Function

    ''' <summary>
    ''' Newton's method on NPV as a function of the rate, starting from guess; for flows -1000, 600,
    ''' 600 it settles near 0.1307, and it returns NaN when the derivative vanishes or 1000 steps
    ''' pass without a step smaller than 0.000001.
    ''' </summary>
    Private Function CalcIRR(cashFlows As List(Of Double),
                         Optional guess As Double = 0.1) As Double
        Dim rate As Double = guess
        Dim maxIter As Integer = 1000, i As Integer

        For i = 1 To maxIter
            Dim npv As Double = 0
            Dim deriv As Double = 0

            For t As Integer = 0 To cashFlows.Count - 1
                Dim discount = (1 + rate) ^ t
                npv += cashFlows(t) / discount
                ' Derivative of CF/(1+r)^t with respect to r is -t·CF/(1+r)^(t+1); the year-0 term
                ' is constant and contributes nothing.
                If t > 0 Then deriv -= t * cashFlows(t) / (discount * (1 + rate))
            Next

            If Math.Abs(deriv) < 0.000000000001 Then Exit For
            Dim nextRate As Double = rate - npv / deriv
            ' Convergence is judged by step size alone; the returned value is the rate after the
            ' final step.
            If Math.Abs(nextRate - rate) < 0.000001 Then Return nextRate
            rate = nextRate
        Next

        'Failed to converge - likely no sign change
        Return Double.NaN

    End Function


    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ShowFinanceHelp()
    End Sub

    ''' <summary>
    ''' Static explanation text only; it does not read any of the form's values.
    ''' </summary>
    Private Sub ShowFinanceHelp()
        Dim msg As String =
          "ROI, NPV, and IRR — Comparison and Formulas" & vbCrLf & vbCrLf &
          "• ROI (Return on Investment) " & vbCrLf &
          "  Measures the *annual* return relative to capital invested:  " & vbCrLf &
          "  ROI = (Operating Profit / Capital Expenses ) × 100" & vbCrLf &
          " ➤ Operating Profit = Revenue - COGS - OPEX - Depreciation" & vbCrLf &
          " ➤ Operating Profit and Capital Expenses values are shown in scenario table." & vbCrLf & vbCrLf &
          "• NPV (Net Present Value)" & vbCrLf &
          "  The total present value of all future cash flows, discounted by rate *r*:  " & vbCrLf &
          "  NPV = Σ [ CFₜ / (1 + r)ᵗ ] ,  t = 0 to n  " & vbCrLf &
          "  ➤ CFₜ =  Operating Profit - adjustments - investment in capital, all for year t." & vbCrLf &
          "  ➤ If NPV > 0 → project adds value above the cost of capital.  " & vbCrLf & vbCrLf &
          "• IRR (Internal Rate of Return)  " & vbCrLf &
          "  The discount rate *r* that makes NPV = 0:  " & vbCrLf &
          "  0 = Σ [ CFₜ / (1 + IRR)ᵗ ] - Initial Cpital Investment ,  t = 0 to n. " & vbCrLf &
          "  ➤ The project’s expected annualized rate of return." & vbCrLf & vbCrLf &
          "💡 Typical interpretation:" & vbCrLf &
          "ROI gives a quick efficiency snapshot.  " & vbCrLf &
          "NPV shows total value created (in $).  " & vbCrLf &
          "IRR gives the effective annual return rate." & vbCrLf &
          "NPV / IRR calculated on operating cash flows (Profit – CapEx), fund raising excluded."

        MessageBox.Show(msg,
                    "Financial Metrics Explained",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Clears and redraws the cumulative cash chart with a single line taken from the Cash-End row;
    ''' the comparison handler calls this indirectly and picks up the series it creates.
    ''' </summary>
    Private Sub UpdateCashChartFromGrid()
        If chCashComp Is Nothing OrElse dgvCashflow.Columns.Count = 0 Then Exit Sub

        ' -----  Reset chart -----
        chCashComp.Series.Clear()
        chCashComp.Titles.Clear()
        chCashComp.Legends.Clear()
        chCashComp.Titles.Add("Cumulative Cash Flow – Current Scenario")

        'Legend setup
        chCashComp.Legends.Add(New Legend("Cash_Legend") With {
        .Docking = Docking.Bottom,
        .Alignment = StringAlignment.Center
    })

        ' -----  Create one series using Cash - End of Year  -----
        Dim seriesName As String = If(_currentScenario IsNot Nothing AndAlso
                                  Not String.IsNullOrWhiteSpace(_currentScenario.Name),
                                  _currentScenario.Name,
                                  "Current Scenario")

        ' The series is named after the current scenario, or "Current Scenario" when its name is
        ' blank, so the legend identifies each overlaid scenario.
        Dim s As New DataVisualization.Charting.Series(seriesName) With {
        .ChartType = SeriesChartType.Line,
        .BorderWidth = 3,
        .Color = Color.Blue,
        .Legend = "Cash_Legend",
        .LegendText = seriesName
    }

        ' Loop through years, pull Cash - End of Year (row index = CashEnd)
        For col = 0 To dgvCashflow.Columns.Count - 1
            ' X is the column index, which equals the year number because columns are created for
            ' years 0..N in order.
            Dim year As Integer = col   ' year number
            Dim endCash As Double = GetCellValueAsDouble(col, CashflowRow.CashEnd)
            s.Points.AddXY(year, endCash)
        Next

        chCashComp.Series.Add(s)

        ' -----  Axis scaling and formatting  -----
        With chCashComp.ChartAreas(0)
            .AxisX.Title = "Year"
            .AxisY.Title = "Cumulative Cash ($K)"
            .AxisX.Interval = 1
            .AxisX.MajorGrid.LineColor = Color.LightGray
            .AxisY.MajorGrid.LineColor = Color.LightGray
            .AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
            .AxisY.LabelStyle.Format = "#,##0"
            .RecalculateAxesScale()
        End With

        chCashComp.Invalidate()   ' Refresh the chart control
    End Sub


    Private Sub btnRunMC_Click(sender As Object, e As EventArgs) Handles btnRunMC.Click
        RunMonteCarlo()
    End Sub

    ''' <summary>
    ''' Returns the value of the first row whose label contains itemName, ignoring case, or 0 when
    ''' none matches; NumberStyles.Any accepts the thousands separators written by the N0 format,
    ''' and Double.Parse throws if the value cell is not numeric.
    ''' </summary>
    Private Function GetValueFromGrid(dgv As DataGridView, itemName As String) As Double
        For Each row As DataGridViewRow In dgv.Rows
            If row.Cells(0).Value IsNot Nothing AndAlso
           row.Cells(0).Value.ToString().ToLower().Contains(itemName.ToLower()) Then
                Return Double.Parse(row.Cells(1).Value.ToString(), NumberStyles.Any, CultureInfo.CurrentCulture)
            End If
        Next
        Return 0
    End Function

    Private Function RandNormal(mean As Double, stdev As Double) As Double
        Dim u1 As Double = 1.0 - RndGen.NextDouble()
        Dim u2 As Double = 1.0 - RndGen.NextDouble()
        ' Box–Muller transform; taking 1.0 minus NextDouble keeps u1 in (0, 1], so Log never
        ' receives zero.
        Dim randStdNormal As Double = Math.Sqrt(-2.0 * Math.Log(u1)) * Math.Sin(2.0 * Math.PI * u2)
        Return mean + stdev * randStdNormal
    End Function

    Private Function RandUniform(min As Double, max As Double) As Double
        ' NextDouble is in [0, 1), so the result lies in [min, max).
        Return min + (RndGen.NextDouble() * (max - min))
    End Function

    ''' <summary>
    ''' The percentages quoted here are the ones hard-coded in RunMonteCarlo; the two need to change
    ''' together.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        MessageBox.Show("Monte Carlo Simulation — This model randomly varies the key financial drivers (Revenue, COGS, Operating Expenses, and Depreciation) around their base values to estimate uncertainty in project ROI.  Each iteration computes ROI = (Profit / CapEx) × 100 %.  After many runs, the histogram below shows the probability distribution of ROI, highlighting the most likely return and the risk of loss. " & vbCrLf & "In this example, Revenue, COGS and OPEX are sampled from normal distributions with ±5 %, ±5 %, and ±3 % standard deviations, while Depreciation varies uniformly by ±2 %.",
                        "Monte Carlo SImulatioln Explained",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' On close the chart is disposed and the cash grid emptied, with the edit cancelled before the
    ''' rows are cleared, and then the form disposes itself.
    ''' </summary>
    Private Sub frmInvestorHub_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        chCashComp.Series.Clear()
        chCashComp.Dispose()               ' release its resources
        dgvCashflow.DataSource = Nothing
        dgvCashflow.CancelEdit()           ' Mono's Clear fails while a cell is in edit
        dgvCashflow.Rows.Clear()           ' safest direct clear
        Me.Dispose()                       ' release form & children
    End Sub

    Private Sub btnCashFlowSettings_Click(sender As Object, e As EventArgs) Handles btnCashFlowSettings.Click
        Using frm As New frmInvSettings()

            ' The settings dialog is modal, owned by this form, and disposed when the Using block
            ' ends.
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Draws 1000 ROI samples from the P&amp;L values, bins them by whole percent into a live
    ''' histogram, then shows summary statistics; being Async, it returns to the message loop at
    ''' each Await so the chart can repaint while the run continues.
    ''' </summary>
    Private Async Sub RunMonteCarlo()

        'clear old chart areas
        chartMC.ChartAreas.Clear()

        ' ----- Re-create or extend chart area -----
        Dim ca As New DataVisualization.Charting.ChartArea("MC_Area")

        With ca
            .AxisX.Title = "ROI (%)"
            .AxisY.Title = "Frequency"
            .AxisX.MajorGrid.LineColor = Color.LightGray
            .AxisY.MajorGrid.LineColor = Color.LightGray

        End With

        chartMC.ChartAreas.Add(ca)

        ' ----- Configure or add histogram series -----
        Dim s As New Series("ROI Histogram") With {
            .ChartType = SeriesChartType.Column,
            .Color = Color.CornflowerBlue
        }
        ' The series is only added the first time; later runs reuse the existing histogram series
        ' and just clear its points.
        If chartMC.Series.IndexOf("ROI Histogram") < 0 Then
            chartMC.Series.Add(s)
        End If
        chartMC.Series("ROI Histogram").Points.Clear()
        chartMC.Titles.Clear()
        chartMC.Titles.Add("Monte Carlo ROI Distribution")

        ' ----- Read base values -----
        Dim baseRevenue As Double = GetValueFromGrid(dgvPnL, "Revenue")
        Dim baseCOGS As Double = GetValueFromGrid(dgvPnL, "COGS")
        Dim baseOPEX As Double = GetValueFromGrid(dgvPnL, "Operating Expenses")
        Dim baseDepreciation As Double = GetValueFromGrid(dgvPnL, "Depreciation")
        ' Base values are parsed back from the N0 text in the P&L grid, so they are whole dollars.
        Dim investment As Double = GetValueFromGrid(dgvPnL, "Total Capital Investment")

        ' The guard runs before the button is disabled, so an early exit leaves the button usable.
        If investment <= 0 Then
            MessageBox.Show("CapEx must be > 0 for ROI simulation.", "Monte Carlo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Revenue, COGS and OPEX use normal draws with standard deviations of 5%, 5% and 3% of
        ' base; depreciation is drawn uniformly within ±2%.
        Dim sdRevenue As Double = baseRevenue * 0.05 ' ±5 % of base
        Dim sdCOGS As Double = baseCOGS * 0.05 ' ±5 % of base
        Dim sdOPEX As Double = baseOPEX * 0.03 ' ±3 % of base
        Dim depRange As Double = baseDepreciation * 0.02 '±2 % of base

        ' ----- Prepare frequency dictionary -----
        Dim frequency As New Dictionary(Of Integer, Integer)

        'ROI bins every 1 %

        With chartMC.ChartAreas("MC_Area")
            .AxisY.Minimum = 0
            .AxisY.Maximum = Double.NaN
            ' Set X-axis label interval to 10
            .AxisX.Interval = 10

            ' Gridline colours
            .AxisX.MajorGrid.LineColor = Color.LightGray
            .AxisY.MajorGrid.LineColor = Color.LightGray

        End With

        ' ----- Set X-axis range to ±50 % around base ROI -----
        Dim baseROI As Double = Math.Round((baseRevenue - (baseCOGS + baseOPEX + baseDepreciation)) / investment * 100, 0)
        ' The window spans 50 points either side of the rounded base ROI, e.g. base 30 gives -20
        ' to 80; bins outside it are off-chart but still counted in the statistics.
        chartMC.ChartAreas("MC_Area").AxisX.Minimum = baseROI - 50
        chartMC.ChartAreas("MC_Area").AxisX.Maximum = baseROI + 50

        ' ----- Run 1000 iterations -----
        ' A second click while the delays below are awaited would start a run over this one.
        btnRunMC.Enabled = False
        For i As Integer = 1 To 1000
            Dim revenue As Double = RandNormal(baseRevenue, sdRevenue)
            Dim cogs As Double = RandNormal(baseCOGS, sdCOGS)
            Dim opex As Double = RandNormal(baseOPEX, sdOPEX)
            Dim depreciation As Double = RandUniform(baseDepreciation - depRange, baseDepreciation + depRange)

            Dim profit As Double = revenue - (cogs + opex + depreciation)
            ' Each sample is rounded to a whole percent and that integer is its bin key; e.g.
            ' profit 123,400 on investment 1,000,000 is 12.34% and lands in bin 12.
            Dim roi As Integer = CInt(Math.Round(profit / investment * 100))

            If frequency.ContainsKey(roi) Then
                frequency(roi) += 1
            Else
                frequency(roi) = 1
            End If

            ' The histogram is redrawn every 20 samples and after the last one, about 50 redraws
            ' with a 150 ms pause each, so a run takes several seconds.
            If i Mod 20 = 0 OrElse i = 1000 Then '<-- Live update
                chartMC.Series("ROI Histogram").Points.Clear()
                For Each bin In frequency.OrderBy(Function(kvp) kvp.Key)
                    chartMC.Series("ROI Histogram").Points.AddXY(bin.Key, bin.Value)
                Next
                chartMC.Invalidate()
                Await System.Threading.Tasks.Task.Delay(150)
            End If
        Next
        ' The button is re-enabled once every sample has been drawn and before the statistics are
        ' computed.
        btnRunMC.Enabled = True
        ' ----- Descriptive statistics -----

        ' 1. Pull all ROI samples into a list
        Dim allROI As List(Of Double) = frequency.
        SelectMany(Function(kvp) Enumerable.Repeat(CDbl(kvp.Key), kvp.Value)).
        ToList()

        ' 2. Sort once 
        allROI.Sort()

        ' Samples are rebuilt from the bins, so n is 1000 here and every statistic works on
        ' whole-percent values.
        Dim n As Integer = allROI.Count
        If n > 0 Then
            ' Average
            Dim avgROI As Double = allROI.Average()

            ' 5th / 95th percentiles (5 % worst, 95 % best)
            Dim p05 As Double = allROI(Math.Floor(0.05 * (n - 1)))
            ' Lower nearest-rank percentiles: with n 1000 these read sorted indices 49 and 949.
            Dim p95 As Double = allROI(Math.Floor(0.95 * (n - 1)))

            ' Probability ROI > 0 %
            Dim positiveCount As Integer = 0
            For Each v In allROI
                If v > 0 Then positiveCount += 1
            Next
            ' Only ROI strictly above zero counts, so samples that round into bin 0 count as not
            ' positive.
            Dim probPositive As Double = positiveCount / n * 100

            ' 3. Show on the UI
            lblStats.Text =
            $"Average ROI: {avgROI:0.0}%   | P5 (worst): {p05:0.0}%   | P95 (best): {p95:0.0}%   | P(ROI > 0 %): {probPositive:0.0}%"
        End If
        ' (optional) message box
        MessageBox.Show($"Simulation complete ({1000} runs).", "Monte Carlo", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Each value is a row index in dgvCashflow; InitCashflowGrid takes the row count from this
    ''' enum, and the whole form addresses rows by casting these values to Integer.
    ''' </summary>
    Private Enum CashflowRow
        Revenue = 0
        Expenses = 1
        Profit = 2
        Capex = 3
        Adjustments = 4
        FundRaising = 5
        CashBeginning = 6
        CashEnd = 7
    End Enum
End Class
