Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmAnalyze
    ''' <summary>
    ''' This rejects text that is not a number, an increment of 0 or less (which would divide by
    ''' zero or count backwards in the step count) and a minimum above the maximum. Equal minimum
    ''' and maximum pass and give a single row.
    ''' </summary>
    Private Sub btnCalculate_Click(sender As Object, e As EventArgs) Handles btnCalculate.Click
        Dim minVolume, maxVolume, increment As Double
        If Not Double.TryParse(txtMin.Text, minVolume) OrElse Not Double.TryParse(txtMax.Text, maxVolume) OrElse
           Not Double.TryParse(txtIncrement.Text, increment) OrElse increment <= 0 OrElse minVolume > maxVolume Then
            MessageBox.Show("Please enter numbers for the minimum, maximum and increment." & vbCrLf &
                            "The increment must be above 0 and the minimum must not be above the maximum.",
                            "Invalid Range", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The grid and the series are rebuilt at every click, so a second run replaces the first
        ' instead of adding to it.
        dgvAnalyze.Rows.Clear()
        ThroughputChart.Series.Clear()
        For Each seriesName In {"Revenue", "COGS", "Operating Expenses", "Depreciation", "Operating Profit"}
            ThroughputChart.Series.Add(New Series(seriesName) With {.ChartType = SeriesChartType.Line, .BorderWidth = 3, .Legend = "Legend1"})
        Next

        ' The step count is rounded so a sum like 166.5 + 10 x 33.3 still reaches the maximum.
        Dim steps As Integer = CInt(Math.Floor((maxVolume - minVolume) / increment + 0.000001))
        ' For example, minimum 100, maximum 200 and increment 25 give steps = 4 and volumes 100,
        ' 125, 150, 175, 200. A maximum of 210 still ends at 200, because the last step never
        ' passes the maximum.
        For i As Integer = 0 To steps
            ' The volume is worked out from i rather than by adding the increment again and again,
            ' so rounding errors do not pile up over many rows.
            Dim volume As Double = minVolume + i * increment
            ' Each pass leaves the P&L figures of this volume in GlobalVariables.
            Form1.CalculateMassBalanceAndPnL(volume)
            dgvAnalyze.Rows.Add(volume, GlobalVariables.Revenue, GlobalVariables.COGS, GlobalVariables.OperatingExpenses,
                                GlobalVariables.Depreciation, GlobalVariables.OperatingProfit, GlobalVariables.OperatingMargin)
            Dim amounts As Double() = {GlobalVariables.Revenue, GlobalVariables.COGS, GlobalVariables.OperatingExpenses,
                                       GlobalVariables.Depreciation, GlobalVariables.OperatingProfit}
            ' Series index s matches amounts(s) only because the series were added above in this
            ' same order; reordering either list mislabels the lines.
            For s As Integer = 0 To amounts.Length - 1
                ThroughputChart.Series(s).Points.AddXY(volume, amounts(s))
            Next
        Next
    End Sub

    Private Sub ExportExcel_Click(sender As Object, e As EventArgs) Handles ToolStripExcelExport.Click
        ' The grid and the chart go to Excel through two calls, while the PowerPoint export below
        ' takes both in one.
        OfficeConnection.ExportGridClosedXml(dgvAnalyze, "Throughput Sensitivity", Nothing)
        OfficeConnection.ExportChartToExcelClosedXml(ThroughputChart, "Throughput Chart")
    End Sub

    Private Sub ExportPowerPoint_Click(sender As Object, e As EventArgs) Handles ToolStripPowerPointExport.Click
        OfficeConnection.ExportToPowerPoint("Throughput Sensitivity", dgvAnalyze, Nothing, ThroughputChart, Nothing)
    End Sub
End Class
