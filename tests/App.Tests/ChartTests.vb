Imports System.ComponentModel
Imports System.Windows.Forms.DataVisualization.Charting

Public Class ChartTests

    ''' <summary>
    ''' A project with a product line and two unit operations (Mixing, Drying) whose equipment cost
    ''' is set in the property grid, so both blocks carry depreciation.
    ''' </summary>
    Private Shared Function StartProjectWithCosts() As Form1
        Dim f = StartMain()
        ' Invoke calls the form's CreateHandle by name, so the window has a handle although it is
        ' never shown.
        Invoke(f, "CreateHandle")
        f.productProps.ProductLines.Add(New ProductLine With {.ProductName = "Bar", .Percent = 100, .Value = 5000})
        AddOperation(f, "Mixing")
        AddOperation(f, "Drying")
        ' Skip(1).Take(2) picks the two blocks just added, Mixing then Drying, after the block at
        ' index 0.
        For Each pb In f.blocks.Skip(1).Take(2)
            ' The block is clicked first so that the property grid's selected item, used in the
            ' raised event below, belongs to it.
            Invoke(pb, "OnClick", EventArgs.Empty)
            DirectCast(pb.Tag, UnitProps).EquipmentCost = 200000
            ' Raising the grid's value-changed event by hand, with 0.0 as the old value, lets the
            ' form react as if the cost had been entered in the grid.
            Invoke(f.propGrid, "OnPropertyValueChanged", New PropertyValueChangedEventArgs(f.propGrid.SelectedGridItem, 0.0))
        Next
        Return f
    End Function

    Private Shared Function BlockLabels(s As Series) As String()
        ' Only points labelled "Block ..." are kept, so any other bars on the series are left out
        ' of the comparison.
        Return s.Points.Select(Function(p) p.AxisLabel).Where(Function(l) l.StartsWith("Block")).ToArray()
    End Function

    <Fact>
    Public Sub PnLAnalysisChartsOneBarPerBlockOfTheClickedCategory()
        Ui.Run(Sub()
                   Dim f = StartProjectWithCosts()
                   Dim labels As String() = Nothing
                   Ui.Answer(Of frmAnalyzePnL)(Sub(w)
                                                   w.rdbCategory.Checked = True
                                                   ' The Depreciation row is found by its text in
                                                   ' column 0. Clicking its first cell charts that
                                                   ' category per block, and only Mixing and Drying
                                                   ' carry an equipment cost, hence two bars.
                                                   Dim row = w.dgvPnLInfo.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Depreciation")
                                                   Invoke(w.dgvPnLInfo, "OnCellClick", New DataGridViewCellEventArgs(0, row.Index))
                                                   labels = BlockLabels(w.crtCategory.Series(0))
                                                   w.Close()
                                               End Sub)
                   ' The answer for the analysis window is set up before this click opens it.
                   f.ToolStripAnlzPL.PerformClick()
                   ' The labels are sorted before comparing, since the order of the bars is not
                   ' part of the check.
                   Assert.Equal({"Block 2 (Mixing)", "Block 3 (Drying)"}, labels.OrderBy(Function(l) l).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub UnitOperationsAnalysisChartsOneBarPerBlock()
        Ui.Run(Sub()
                   Dim f = StartProjectWithCosts()
                   Dim labels As String() = Nothing, axes As String() = Nothing
                   Ui.Answer(Of frmAnalyzeBlocks)(Sub(w)
                                                      labels = BlockLabels(w.BlocksChart.Series(0))
                                                      ' A block's heading row charts its categories as bars: categories one by one, amounts in dollars.
                                                      Dim row = w.dgvBlockInfo.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value).StartsWith("Block"))
                                                      Invoke(w.dgvBlockInfo, "OnCellClick", New DataGridViewCellEventArgs(0, row.Index))
                                                      Dim area = w.BlocksChart.ChartAreas(0)
                                                      ' An X interval of 1 puts a label under every bar;
                                                      ' C0 formats amounts as currency with no decimals.
                                                      axes = {area.AxisX.Title, CStr(area.AxisX.Interval), area.AxisY.Title, area.AxisY.LabelStyle.Format}
                                                      w.Close()
                                                  End Sub)
                   f.ToolStripUnits.PerformClick()
                   Assert.Equal({"Block 2 (Mixing)", "Block 3 (Drying)"}, labels.OrderBy(Function(l) l).ToArray())
                   Assert.Equal({"Category", "1", "Amount ($)", "C0"}, axes)
               End Sub)
    End Sub

    <Fact>
    Public Sub InvestorHubChartsTheSavedScenarioCashOnePointPerYear()
        Ui.Run(Sub()
                   ' Scenarios is shared state; clearing it makes the scenario saved here the one
                   ' at index 0.
                   GlobalVariables.Scenarios = Nothing
                   Dim f = StartProjectWithCosts()
                   ' This is set up for the message box the save may show.
                   AnswerMessageBox()
                   f.ToolStripSaveScenario.PerformClick()
                   Dim cash As Series = Nothing
                   Ui.Answer(Of frmInvestorHub)(Sub(w)
                                                    cash = w.chCashComp.Series(0)
                                                    w.Close()
                                                End Sub)
                   f.ToolStripINV.PerformClick()
                   Assert.Equal("Form1", GlobalVariables.Scenarios(0).SourceForm)
                   Assert.Equal(GlobalVariables.Scenarios(0).Name, cash.Name)
                   ' Six cash points at X from 0 to 5, one per year with year 0 first.
                   Assert.Equal({0.0, 1, 2, 3, 4, 5}, cash.Points.Select(Function(p) p.XValue).ToArray())
               End Sub)
    End Sub
End Class
