''' <summary>
''' Checks the throughput analysis window. One test sweeps volumes and compares one row with the
''' main window's P&amp;L, and the other refuses a zero step.
''' </summary>
Public Class ThroughputTests

    <Fact>
    Public Sub ThroughputWindowComputesOneRowPerStep()
        Ui.Run(Sub()
                   Dim f = StartMain()
                   AddOperation(f, "Mixing")
                   Dim props = f.blocks.Select(Function(b) DirectCast(b.Tag, UnitProps)).First(Function(p) p.Operation = "Mixing")
                   props.EquipmentCost = 200000
                   props.LaborCrew = 2
                   ' Calculates at 1000 t, so the sweep's middle row can be compared with this
                   ' operating profit.
                   f.CalculateMassBalanceAndPnL(1000)
                   Dim mainProfit = GlobalVariables.OperatingProfit
                   Dim rows As List(Of DataGridViewRow) = Nothing
                   Dim chart As DataVisualization.Charting.Chart = Nothing
                   ' The window is modal, so the answer must be queued before the button opens it.
                   ' The rows and chart are captured while the window is open, then the window is
                   ' closed.
                   Ui.Answer(Of frmAnalyze)(Sub(w)
                                                w.txtMin.Text = "500" : w.txtMax.Text = "1500" : w.txtIncrement.Text = "100"
                                                w.btnCalculate.PerformClick()
                                                rows = w.dgvAnalyze.Rows.Cast(Of DataGridViewRow)().ToList()
                                                chart = w.ThroughputChart
                                                w.Close()
                                            End Sub)
                   Invoke(f, "btnAnalyzeThroughput_Click")
                   ' From 500 to 1500 in steps of 100 gives 11 rows, with 1000 at index 5.
                   Assert.Equal(11, rows.Count)
                   Assert.Equal(1000.0, CDbl(rows(5).Cells(0).Value))
                   Assert.Equal(mainProfit, CDbl(rows(5).Cells(5).Value), 2)
                   ' The equipment and crew costs make profit depend on volume, so the first and
                   ' last rows differ.
                   Assert.NotEqual(CDbl(rows(0).Cells(5).Value), CDbl(rows(10).Cells(5).Value))
                   Assert.Equal(11, chart.Series(0).Points.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub ZeroIncrementIsRefused()
        Ui.Run(Sub()
                   StartMain()
                   Using w As New frmAnalyze()
                       w.txtMin.Text = "500" : w.txtMax.Text = "1500" : w.txtIncrement.Text = "0"
                       Dim texts = Ui.AnswerMessageBox()
                       ' The handler is invoked directly on a window that is never shown. A zero
                       ' step must show a message and leave the grid empty.
                       Invoke(w, "btnCalculate_Click", w.btnCalculate, EventArgs.Empty)
                       Assert.Contains("Invalid Range", texts.Single())
                       Assert.Empty(w.dgvAnalyze.Rows)
                   End Using
               End Sub)
    End Sub
End Class
