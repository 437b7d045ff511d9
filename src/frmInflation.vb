''' <summary>
''' Builds a seven-year inflation sensitivity table of net margin against production volume. On load
''' it reruns Form1's mass-balance and P&amp;L model at the volume shown on Form1, lists ingredient,
''' packaging and revenue items per ton in an editable grid, and lays out nine volume rows from
''' one-sixteenth to sixteen times that volume. Pressing Calculate compounds each item's annual
''' change percentage into per-ton totals for each year, reruns the model at every row's volume and
''' writes a colored margin into each year cell. Changing the target only recolors existing cells,
''' and both grids can be exported.
''' </summary>
Public Class frmInflation


    Private Sub frmInflation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim currentVolume As Double = CDbl(Form1.showVolume.Value)
        ' The model is run at the current volume before CategoryExpenses is read, so the item grid
        ' is built from results at that volume.
        Form1.CalculateMassBalanceAndPnL(currentVolume)
        LoadItemsForSensitivity(currentVolume)
        SetupSensitivityGrid(currentVolume)
    End Sub

    ''' <summary>
    ''' Rebuilds the item grid from scratch, with columns for category, item, cost or price per ton
    ''' and an editable annual change that starts at "0". Category text in column 0 is what
    ''' CalculateSensitivity2D later uses to decide which total a row feeds.
    ''' </summary>
    Private Sub LoadItemsForSensitivity(currentVolume As Double)
        dgvSelectToModify.Columns.Clear()
        dgvSelectToModify.Rows.Clear()
        Dim catColumn As New DataGridViewTextBoxColumn()
        catColumn.HeaderText = "Category"
        catColumn.Width = 100
        dgvSelectToModify.Columns.Add(catColumn)

        Dim itemColumn As New DataGridViewTextBoxColumn()
        itemColumn.HeaderText = "Item"
        itemColumn.Width = 120
        dgvSelectToModify.Columns.Add(itemColumn)

        Dim currentCostColumn As New DataGridViewTextBoxColumn()
        currentCostColumn.HeaderText = "Current Cost /Price ($ / ton of product)"
        currentCostColumn.DefaultCellStyle.Format = "$#,##0"
        currentCostColumn.Width = 80
        dgvSelectToModify.Columns.Add(currentCostColumn)

        Dim annualChangeColumn As New DataGridViewTextBoxColumn()
        annualChangeColumn.HeaderText = "Annual Change (%)"
        annualChangeColumn.Width = 80
        dgvSelectToModify.Columns.Add(annualChangeColumn)

        If CategoryExpenses.ContainsKey("Ingredients") Then
            ' Startup ingredient lines are left out, matched after leading spaces are trimmed and
            ' ignoring case. Within each category, items are listed with the largest amount first.
            Dim items = CategoryExpenses("Ingredients").
                Where(Function(item) Not item.Description.TrimStart().StartsWith("Startup", StringComparison.OrdinalIgnoreCase)).
                OrderByDescending(Function(item) item.Amount).ToList()
            For Each item In items
                ' The stored value is per ton of product: for example, an amount of 50000 at a
                ' volume of 100 tons is shown as $500.
                dgvSelectToModify.Rows.Add(New Object() {"Ingredients", item.Description, item.Amount / currentVolume, "0"})
            Next
        End If
        If CategoryExpenses.ContainsKey("Packaging") Then
            Dim items = CategoryExpenses("Packaging").
                OrderByDescending(Function(item) item.Amount).ToList()
            For Each item In items
                dgvSelectToModify.Rows.Add(New Object() {"Packaging", item.Description, item.Amount / currentVolume, "0"})
            Next
        End If
        If CategoryExpenses.ContainsKey("Revenue") Then
            Dim items = CategoryExpenses("Revenue").
                        OrderByDescending(Function(item) item.Amount).ToList()
            For Each item In items
                dgvSelectToModify.Rows.Add(New Object() {"Revenue", item.Description, item.Amount / currentVolume, "0"})
            Next
        End If

        dgvSelectToModify.AllowUserToAddRows = False
        dgvSelectToModify.RowHeadersVisible = False
    End Sub

    Private Sub SetupSensitivityGrid(currentVolume As Double)
        dgvSensitivity.Columns.Clear()
        dgvSensitivity.Rows.Clear()
        Dim volColumn As New DataGridViewTextBoxColumn()
        volColumn.Name = "Volume"
        volColumn.HeaderText = "Production Volume (ton)"
        dgvSensitivity.Columns.Add(volColumn)

        Dim Years = New String() {"Year 1", "Year 2", "Year 3", "Year 4", "Year 5", "Year 6", "Year 7"}
        For Each Yr In Years
            Dim col As New DataGridViewTextBoxColumn()
            col.Name = Yr
            col.HeaderText = Yr
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvSensitivity.Columns.Add(col)
        Next

        ' Gives nine rows at volume times 2 to the power -4 through 4. For example, 100 tons gives
        ' 6.25, 12.5, 25, 50, 100, 200, 400, 800 and 1600, and the middle row is the current
        ' volume.
        For exponent As Integer = -4 To 4
            Dim adjustedVolume = currentVolume * (2 ^ exponent)
            ' Small volumes are raised to 1 ton, so 10 tons gives 1 rather than 0.625 in the first
            ' row.
            If adjustedVolume < 1 Then adjustedVolume = 1  ' Prevent 0 or negative
            Dim rIndex = dgvSensitivity.Rows.Add()
            ' The label is rounded to two decimals with " ton" appended; CalculateSensitivity2D
            ' strips that suffix and parses the rounded number back as the row's volume.
            dgvSensitivity.Rows(rIndex).Cells(0).Value = adjustedVolume.ToString("#.##") & " ton"
        Next

        For col As Integer = 0 To dgvSensitivity.ColumnCount - 1
            dgvSensitivity.Columns(col).Width = 70
            dgvSensitivity.Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvSensitivity.Columns(col).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        dgvSensitivity.Columns(0).Width = 90
        dgvSensitivity.RowHeadersVisible = False
        dgvSensitivity.Columns(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)
        ' The first row, the smallest volume, is shown in bold.
        dgvSensitivity.Rows(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)
    End Sub

    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        CalculateSensitivity2D()
    End Sub

    Private Sub CalculateSensitivity2D()
        If dgvSelectToModify.Rows.Count = 0 Then Return
        Dim targetMargin As Double = 0
        ' The target is entered as a percentage and compared as a fraction, so 12 becomes 0.12.
        Double.TryParse(nudTarget.Value, targetMargin)
        targetMargin = targetMargin / 100
        Dim AnnualChanged(8) As Double
        Dim AnnualChangedR(8) As Double
        ' For each year, the per-ton value of every cost item (Ingredients or Packaging) and every
        ' Revenue item is compounded by its own rate. For example, $500 at 3% gives 500 in year 1
        ' and 500 × 1.03² = 530.45 in year 3.
        For yr = 1 To 7  'Year X
            AnnualChanged(yr) = 0
            AnnualChangedR(yr) = 0
            For i = 0 To dgvSelectToModify.RowCount - 1
                If dgvSelectToModify.Rows(i).Cells(0).Value = "Ingredients" Or dgvSelectToModify.Rows(i).Cells(0).Value = "Packaging" Then
                    Dim curPriceV As String = Val(dgvSelectToModify.Rows(i).Cells(2).Value)
                    Dim annualChangeV = Val(dgvSelectToModify.Rows(i).Cells(3).Value) / 100
                    AnnualChanged(yr) += curPriceV * (1 + annualChangeV) ^ (yr - 1)
                End If
                If dgvSelectToModify.Rows(i).Cells(0).Value = "Revenue" Then
                    Dim curPriceV As String = Val(dgvSelectToModify.Rows(i).Cells(2).Value)
                    Dim annualChangeV = Val(dgvSelectToModify.Rows(i).Cells(3).Value) / 100
                    AnnualChangedR(yr) += curPriceV * (1 + annualChangeV) ^ (yr - 1)
                End If
            Next
        Next

        For r = 0 To dgvSensitivity.Rows.Count - 1
            Dim cellValue As String = CStr(dgvSensitivity.Rows(r).Cells(0).Value)
            Dim modVolume As Double
            If cellValue IsNot Nothing AndAlso Double.TryParse(cellValue.Replace(" ton", ""), modVolume) Then
                ' Run EMFA
                Form1.CalculateMassBalanceAndPnL(modVolume)
                Dim rev As Double = GlobalVariables.Revenue
                Dim cogs As Double = GlobalVariables.COGS
                For c = 1 To 7
                    ' The year-1 per-ton totals are swapped for year c's totals scaled by volume,
                    ' so the Year 1 column shows the unadjusted model margin.
                    Dim annualCOGS As Double = cogs - AnnualChanged(1) * modVolume + AnnualChanged(c) * modVolume
                    Dim annualRev = rev - AnnualChangedR(1) * modVolume + AnnualChangedR(c) * modVolume
                    ' Net margin is computed as (revenue − COGS − operating expenses −
                    ' depreciation) / revenue. For example, (1000 − 600 − 200 − 50) / 1000 gives
                    ' 15.0%, which shows green when the target is 12%.
                    Dim adjMargin = (annualRev - annualCOGS - GlobalVariables.OperatingExpenses - GlobalVariables.Depreciation) / annualRev
                    With dgvSensitivity.Rows(r).Cells(c)
                        .Value = adjMargin
                        .Style.Format = "P1"
                        .Style.ForeColor = If(adjMargin >= targetMargin, Color.Green, Color.Red)
                    End With
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns 0 for Nothing or for text that does not parse as a Double, and otherwise returns the
    ''' parsed number.
    ''' </summary>
    Private Function GetDoubleSafe(val As Object) As Double
        If val Is Nothing Then Return 0
        Dim result As Double
        If Double.TryParse(val.ToString(), result) Then
            Return result
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Only recolors the existing margins against the new target, with no recalculation. Empty
    ''' cells convert to 0 through CDbl.
    ''' </summary>
    Private Sub nudTarget_ValueChanged(sender As Object, e As EventArgs) Handles nudTarget.ValueChanged
        For r = 0 To dgvSensitivity.Rows.Count - 1
            For c = 1 To dgvSensitivity.ColumnCount - 1
                Dim margin As Double = CDbl(dgvSensitivity.Rows(r).Cells(c).Value)
                dgvSensitivity.Rows(r).Cells(c).Style.ForeColor = If(margin >= (nudTarget.Value / 100), Color.Green, Color.Red)
            Next
        Next
    End Sub

    Private Sub ToolStripExcelExport_Click(sender As Object, e As EventArgs) Handles ToolStripExcelExport.Click
        ' Both grids are handed to the export helpers under the same title, the item inputs first
        ' and the sensitivity table second.
        OfficeConnection.ExportGridClosedXml(dgvSelectToModify, "Inflation Sensitivity", dgvSensitivity)
    End Sub

    Private Sub ToolStripPowerPointExport_Click(sender As Object, e As EventArgs) Handles ToolStripPowerPointExport.Click
        OfficeConnection.ExportToPowerPoint("Inflation Sensitivity", dgvSelectToModify, dgvSensitivity, Nothing, Nothing)
    End Sub
End Class
