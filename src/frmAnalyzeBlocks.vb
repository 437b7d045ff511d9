' Shows the non-revenue expenses from GlobalVariables.CategoryExpenses grouped by block. The grid
' lists each block as a bold grey heading row with its total, followed by its items, then a
' General group for items with no block number. PopulateBlockGrid rebuilds the grid and then calls
' UpdateBlocksChartOld to draw one bar per group. Clicking a heading row calls
' ShowBlockCategoryChart, which replaces that chart with the group's totals per category, and
' clicking the top row rebuilds the overview. Both chart methods clear BlocksChart before drawing,
' so the chart shows the last request, and the export buttons send whatever it currently holds.
Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmAnalyzeBlocks
    ''' <summary>
    ''' Sorting is disabled because row order carries meaning here: row 0 is the title, and each
    ''' heading row is followed by its own detail rows, which the click handler relies on.
    ''' </summary>
    Private Sub frmAnalyzeBlocks_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Prohibit column sort by user
        For Each dc As DataGridViewColumn In dgvBlockInfo.Columns
            dc.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        PopulateBlockGrid()
    End Sub
    Private Sub dgvBlockInfo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBlockInfo.CellClick
        ' Row 0 is the "All Expenses by Unit Operation:" title row, so clicking it rebuilds the
        ' grid and restores the per-block overview chart. A click on the column header has
        ' RowIndex -1 and matches neither branch.
        If e.RowIndex = 0 Then
            PopulateBlockGrid()
        End If
        If e.RowIndex >= 1 Then
            ' Detail rows start with three spaces, so only heading rows such as "Block 2 (Name)"
            ' or "General" pass the test below.
            Dim val = dgvBlockInfo.Rows(e.RowIndex).Cells(0).Value.ToString()
            If val.StartsWith("Block") OrElse val = "General" Then ShowBlockCategoryChart(val)
        End If
    End Sub
    Private Sub PopulateBlockGrid()
        ' Clearing first matters because this runs again on every header-row click. The bold fonts
        ' of the heading rows go with them.
        For Each r As DataGridViewRow In dgvBlockInfo.Rows
            ' Each heading row was given its own bold Font, so the fonts are released before their
            ' rows are cleared.
            If r.DefaultCellStyle.Font IsNot Nothing Then r.DefaultCellStyle.Font.Dispose()
        Next
        dgvBlockInfo.Rows.Clear()
        ' Add header
        dgvBlockInfo.Rows.Add({"All Expenses by Unit Operation:"})
        ' Gather all expenses except for those in "Revenue" category.
        Dim allExpenses As New List(Of ExpenseItem)
        ' The key match here is case-sensitive, so only a category named exactly "Revenue" is left
        ' out of the grid.
        For Each kvp In GlobalVariables.CategoryExpenses
            If Not kvp.Key.Equals("Revenue") Then allExpenses.AddRange(kvp.Value)
        Next
        ' Group by BlockNumber: Only process expenses with a BlockNumber
        Dim blockGroups = allExpenses.Where(Function(it) it.BlockNumber.HasValue).GroupBy(Function(it) it.BlockNumber.Value).OrderBy(Function(g) g.Key)

        ' Groups come out in ascending block number, so the grid lists Block 1 before Block 2,
        ' whatever order the categories were stored in.
        For Each group In blockGroups
            Dim blockNum As Integer = group.Key
            Dim blockTotal As Double = group.Sum(Function(it) it.Amount)
            ' Block numbers are 1-based and Form1.blocks is 0-based, so BlockNumber 3 reads the
            ' UnitProps tag of blocks(2) for the display name.
            Dim blockProps = TryCast(Form1.blocks(blockNum - 1).Tag, UnitProps)
            ' The total is formatted as "C0", currency with no decimals in the current culture;
            ' 1234.6 shows as $1,235 under en-US.
            Dim rowIndex As Integer = dgvBlockInfo.Rows.Add({"Block " & blockNum & " (" & blockProps.Name & ")",
                                  blockTotal.ToString("C0")})
            dgvBlockInfo.Rows(rowIndex).DefaultCellStyle.BackColor = Color.LightGray
            dgvBlockInfo.Rows(rowIndex).DefaultCellStyle.Font = New Font(dgvBlockInfo.Font, FontStyle.Bold)
            For Each item In group
                dgvBlockInfo.Rows.Add({"   " & item.Description,
                                       item.Amount.ToString("C0")})
            Next
        Next
        ' Now handle expenses with no BlockNumber (general)
        Dim generalExpenses As List(Of ExpenseItem) = allExpenses.Where(Function(it) Not it.BlockNumber.HasValue).ToList()
        ' The General heading is added only when at least one expense has no block number, so it
        ' always comes after all block groups.
        If generalExpenses.Any Then
            Dim generalTotal As Double = generalExpenses.Sum(Function(it) it.Amount)
            Dim rowIndex As Integer = dgvBlockInfo.Rows.Add({"General",
                                      generalTotal.ToString("C0")})
            dgvBlockInfo.Rows(rowIndex).DefaultCellStyle.BackColor = Color.LightGray
            dgvBlockInfo.Rows(rowIndex).DefaultCellStyle.Font = New Font(dgvBlockInfo.Font, FontStyle.Bold)
            For Each item In generalExpenses
                dgvBlockInfo.Rows.Add({"   " & item.Description,
                                       item.Amount.ToString("C0")})
            Next
        End If

        ' Update the bar chart to show each block as one bar.
        UpdateBlocksChartOld()
    End Sub
    Private Sub UpdateBlocksChart()
        ' Create a ChartArea.
        Dim chartArea As New ChartArea("Main")

        ' Create a new series for expenses.
        Dim series As New Series("Expenses") With {
            .IsValueShownAsLabel = True,
            .LabelFormat = "C0",           ' Format to display numbers without decimals.
            .Font = New Font("Segoe UI", 9, FontStyle.Bold)
        }
        series.ChartArea = "ChartArea1"
        BlocksChart.Series.Add(series)


        ' Create a list to hold expense totals per block/general.
        Dim summary As New List(Of KeyValuePair(Of String, Double))
        ' Loop over each category (ensure you skip the "Revenue" category)
        For Each kvp In GlobalVariables.CategoryExpenses
            If kvp.Key.Equals("Revenue", StringComparison.OrdinalIgnoreCase) Then Continue For
            For Each it In kvp.Value
                Dim label As String
                If it.BlockNumber.HasValue Then
                    Dim blockProps As UnitProps = TryCast(Form1.blocks(it.BlockNumber.Value - 1).Tag, UnitProps)
                    label = $"Block {it.BlockNumber.Value} ({blockProps.Name})"
                Else
                    label = "General"
                End If
                Dim index As Integer = summary.FindIndex(Function(x) x.Key = label)
                If index >= 0 Then
                    summary(index) = New KeyValuePair(Of String, Double)(label, summary(index).Value + it.Amount)
                Else
                    summary.Add(New KeyValuePair(Of String, Double)(label, it.Amount))
                End If
            Next
        Next

        ' Sort the list by amount in descending order
        summary = summary.OrderByDescending(Function(x) x.Value).ToList()

        ' Populate the chart series.
        For i As Integer = 0 To summary.Count - 1
            Dim amount As Double = summary(i).Value
            Dim label As String = summary(i).Key

            Dim point As New DataPoint()
            point.SetValueXY(amount, i)

            point.AxisLabel = label
            point.Label = amount.ToString("C0")

            series.Points.Add(point)
        Next

        ' Set custom colors and format
        series.Color = Color.SteelBlue
        series.BackGradientStyle = GradientStyle.LeftRight
        ' Add title.
        BlocksChart.Titles.Add(New Title("Expenses by Unit Operation", Docking.Top, New Font("Segoe UI", 10, FontStyle.Bold), Color.Black))

        Dim area = BlocksChart.ChartAreas("ChartArea1")

        ' X-axis: Show values as money
        area.AxisX.Minimum = 0
        area.AxisX.LabelStyle.Font = New Font("Segoe UI", 9)

        area.AxisY.MajorTickMark.Enabled = False

    End Sub
    ''' <summary>
    ''' Builds the overview bar chart with one bar per block or General, labelled exactly as the
    ''' grid headings are. It sums the same non-revenue expenses, but matches "Revenue" without
    ''' regard to case.
    ''' </summary>
    Private Sub UpdateBlocksChartOld()
        ' Clear existing data
        BlocksChart.Series.Clear()
        BlocksChart.ChartAreas.Clear()
        BlocksChart.Titles.Clear()

        ' Create ChartArea
        Dim chartArea As New ChartArea("Main")
        ' With SeriesChartType.Bar the bars are horizontal, so AxisX carries the group names and
        ' AxisY carries the money values. That is why the currency title and format go on AxisY.
        chartArea.AxisY.Title = "Amount ($)"
        chartArea.AxisX.Title = ""
        chartArea.AxisY.LabelStyle.Format = "C0"
        ' An interval of 1 keeps every group name on the axis rather than letting the chart skip
        ' labels when space is tight.
        chartArea.AxisX.Interval = 1
        chartArea.AxisY.MajorGrid.LineColor = Color.LightGray
        chartArea.AxisX.MajorGrid.Enabled = False
        BlocksChart.ChartAreas.Add(chartArea)

        ' Create Series
        Dim series As New Series("Expenses") With {
        .ChartType = SeriesChartType.Bar,
        .IsValueShownAsLabel = True,
        .LabelFormat = "C0",
        .Font = New Font("Segoe UI", 8, FontStyle.Bold)
    }
        BlocksChart.Series.Add(series)

        ' Summarize data
        Dim summary As New List(Of KeyValuePair(Of String, Double))
        For Each kvp In GlobalVariables.CategoryExpenses
            If kvp.Key.Equals("Revenue", StringComparison.OrdinalIgnoreCase) Then Continue For

            For Each item In kvp.Value
                ' Determine the label based on block or general
                Dim label = If(item.BlockNumber.HasValue,
                           $"Block {item.BlockNumber.Value} ({TryCast(Form1.blocks(item.BlockNumber.Value - 1).Tag, UnitProps).Name})",
                           "General")

                ' Totals are kept in a list and found by a linear search on the label, so repeat
                ' items for the same block add to one entry. For example, two Block 1 items of 100
                ' and 250 in different categories become a single 350 entry.
                Dim existingIndex = summary.FindIndex(Function(x) x.Key = label)
                If existingIndex >= 0 Then
                    summary(existingIndex) = New KeyValuePair(Of String, Double)(label, summary(existingIndex).Value + item.Amount)
                Else
                    summary.Add(New KeyValuePair(Of String, Double)(label, item.Amount))
                End If
            Next
        Next
        ' Totals are sorted ascending, so the largest total is the last point added.
        summary = summary.OrderBy(Function(x) x.Value).ToList()

        ' Add points to chart (ordered to match X-axis labels)
        Dim index = 0
        For Each entry In summary
            ' X is the running index, so Points(index) on the next lines is the point just added,
            ' and its AxisLabel places the group name at that position.
            series.Points.AddXY(index, entry.Value)
            series.Points(index).AxisLabel = entry.Key
            ' The explicit label is the total with thousands separators and no currency sign, e.g.
            ' 1234.6 becomes "1,235".
            series.Points(index).Label = entry.Value.ToString("N0")
            index += 1
        Next

        ' Set chart title
        BlocksChart.Titles.Add("Expenses by Unit Operation")
        ' A single series needs no legend.
        BlocksChart.Legends.Clear()

    End Sub
    ''' <summary>
    ''' Draws one bar per expense category for the block or General heading that was clicked, with
    ''' the block found by parsing the number back out of the heading text.
    ''' </summary>
    Private Sub ShowBlockCategoryChart(blockLabel As String)
        ' Clear previous data
        BlocksChart.Series.Clear()
        BlocksChart.ChartAreas.Clear()
        BlocksChart.Titles.Clear()
        BlocksChart.Legends.Clear()

        Dim chartArea As New ChartArea("Main")
        With chartArea
            .AxisY.Title = "Amount ($)"
            .AxisX.Title = "Category"
            .AxisY.LabelStyle.Format = "C0"
            .AxisX.Interval = 1
            .AxisY.MajorGrid.LineColor = Color.LightGray
            .AxisX.MajorGrid.Enabled = False
        End With
        BlocksChart.ChartAreas.Add(chartArea)

        ' Create the series and add data *after* it's added to chart
        Dim series As New Series("By Category") With {
        .ChartType = SeriesChartType.Bar,
        .IsValueShownAsLabel = True,
        .LabelFormat = "C0",
        .Font = New Font("Segoe UI", 8, FontStyle.Bold)
    }
        BlocksChart.Series.Add(series)

        ' Populate data points
        Dim isGeneral As Boolean = blockLabel.Equals("General", StringComparison.OrdinalIgnoreCase)
        Dim blockNumber As Integer = -1
        If Not isGeneral AndAlso blockLabel.StartsWith("Block ", StringComparison.OrdinalIgnoreCase) Then
            ' Extract block number from something like "Block 3 (format)"
            Dim temp As String = blockLabel.Substring(6).Trim() ' skip "Block "
            Dim firstSpace As Integer = temp.IndexOf(" "c)
            Integer.TryParse(If(firstSpace > 0, temp.Substring(0, firstSpace), temp), blockNumber)
        End If

        Dim filteredCategoryData As New List(Of KeyValuePair(Of String, Double))
        For Each kvp In GlobalVariables.CategoryExpenses
            Dim category = kvp.Key
            If category Is Nothing OrElse category.Equals("Revenue", StringComparison.OrdinalIgnoreCase) Then Continue For

            Dim totalAmount As Double = 0
            For Each item In kvp.Value
                ' Items whose description contains "(Products)" are left out of this chart, though
                ' they still count in the grid and the overview chart. Items with a null or empty
                ' description are kept.
                If item IsNot Nothing AndAlso (String.IsNullOrEmpty(item.Description) OrElse Not item.Description.Contains("(Products)")) Then
                    ' "item.BlockNumber Is Nothing = False" evaluates as (Is Nothing) = False,
                    ' meaning the item has a block number. General mode keeps items without a
                    ' number, and block mode keeps only items whose number equals the parsed one.
                    If (isGeneral AndAlso item.BlockNumber Is Nothing) OrElse (Not isGeneral AndAlso item.BlockNumber Is Nothing = False AndAlso item.BlockNumber.Value = blockNumber) Then
                        totalAmount += item.Amount
                    End If
                End If
            Next

            ' Categories with a zero or negative total for this group get no bar.
            If totalAmount > 0 Then
                filteredCategoryData.Add(New KeyValuePair(Of String, Double)(category, totalAmount))
            End If
        Next
        ' Sort by Value increasing
        filteredCategoryData = filteredCategoryData.OrderBy(Function(x) x.Value).ToList()

        Dim pointIndex As Integer = 0
        For Each kvp In filteredCategoryData
            series.Points.AddXY(pointIndex, kvp.Value)
            series.Points(pointIndex).AxisLabel = kvp.Key
            series.Points(pointIndex).Label = kvp.Value.ToString("N0")
            pointIndex += 1
        Next


        ' The title reuses the clicked heading text, so it includes the block's display name.
        Dim titleText As String = If(isGeneral,
                                 "Expenses by Category (General)",
                                 $"Expenses by Category for {blockLabel}")
        BlocksChart.Titles.Add(titleText)

    End Sub
    ''' <summary>
    ''' Exports the grid together with the chart as it currently stands, whether that is the
    ''' overview or a per-category view.
    ''' </summary>
    Private Sub ExportExcel_Click(sender As Object, e As EventArgs) Handles ToolStripExcelExport.Click
        OfficeConnection.ExportGridClosedXml(dgvBlockInfo, "Unit Operations Grid", Nothing)
        OfficeConnection.ExportChartToExcelClosedXml(BlocksChart, "Unit Operations Chart")
    End Sub
    ''' <summary>
    ''' Sends the same grid and current chart to one PowerPoint export under the title "Unit
    ''' Operations".
    ''' </summary>
    Private Sub ExportPowerPoint_Click(sender As Object, e As EventArgs) Handles ToolStripPowerPointExport.Click
        OfficeConnection.ExportToPowerPoint("Unit Operations", dgvBlockInfo, Nothing, BlocksChart, Nothing)
    End Sub
End Class
