''' <summary>
''' Tests drive the main window and the windows it opens (sensitivity, inflation, simulation
''' dashboard and investor hub) through the UI, each inside Ui.Run. BuildProject assembles a small
''' priced project. Drive registers a callback for the next window of a given type, invokes the
''' main-window handler by reflection and rethrows any failed check once that window has closed. The
''' tests share GlobalVariables state (Scenarios, Revenue, OperatingMargin, OperatingProfit), so the
''' scenario list is reset per project and cleared before saves that are counted. Message-box
''' answers are registered before the click that raises the box, and their returned lists collect
''' the texts shown.
''' </summary>
Public Class WindowTests

    ''' <summary>A project with two costed blocks, ingredients, packaging and a product, priced as the main window does.</summary>
    Private Function BuildProject() As Form1
        Dim f = StartMain()
        ' Reset after the window starts, so scenarios saved by earlier tests don't break the
        ' Single() checks that follow.
        GlobalVariables.Scenarios = New List(Of TEAScenario)
        AddOperation(f, "Mixing")
        AddOperation(f, "Pasteurizing")
        ' Costs go to the second and third blocks; the dashboard test expects the first and last
        ' blocks to stay plain.
        For Each b In f.blocks.Skip(1).Take(2)
            Dim u = DirectCast(b.Tag, UnitProps)
            ' Energy is tied to each block's UnitStep, so blocks with different steps get
            ' different energy; the dashboard test expects exactly one of the costed blocks to
            ' show red.
            u.EquipmentCost = 200000 : u.LaborCrew = 2 : u.EquipmentThroughput = 10 : u.EquipmentEnergy = 50 * u.UnitStep
        Next
        ' processProps is reached through the Field helper rather than as a plain member of the
        ' form.
        Field(f, "processProps").OtherInvestment = 100
        f.productProps.ProductLines.Add(New ProductLine With {.ProductName = "Bar", .Percent = 100, .Value = 8000})
        f.ingredientProps.IngredientLine.Add(New IngredientLine With {.IngredientName = "Flour", .IngredientPercent = 90, .IngredientCost = 400})
        f.packagingProps.PackagingLines.Add(New PackagingLine With {.PackagingName = "Box", .PackagingUsage = 1, .PackagingCost = 100})
        ' The volume is read from the spin box, so pricing and the finance grid use the value the
        ' window shows.
        Dim volume = CDbl(f.showVolume.Value)
        ' Mass balance and P&L come first, because the finance grid is filled from their results;
        ' UpdateFinanceGrid is not public, so it is called by name.
        f.CalculateMassBalanceAndPnL(volume)
        Invoke(f, "UpdateFinanceGrid", volume)
        Return f
    End Function

    ''' <summary>
    ''' Runs check on the next window of type T that the main-window handler opens, then closes it;
    ''' a failed check is rethrown once the window is closed.
    ''' </summary>
    Private Sub Drive(Of T As Form)(f As Form1, handler As String, check As Action(Of T))
        ' An exception thrown inside the callback is held here, so the window is still closed and
        ' the handler can return.
        Dim failure As Exception = Nothing
        Ui.Answer(Of T)(Sub(w)
                            Try
                                check(w)
                            Catch ex As Exception
                                failure = ex
                            End Try
                            ' Close runs whether or not the check passed, which hands control back
                            ' to the handler that opened the window.
                            w.Close()
                        End Sub)
        ' The handler's signature decides the arguments: one with parameters, such as
        ' "btnSensitivity_Click", gets (Nothing, EventArgs.Empty), and one with none gets an empty
        ' array.
        Dim m = GetType(Form1).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Invoke(f, handler, If(m.GetParameters().Length = 0, {}, {Nothing, EventArgs.Empty}))
        ' ExceptionDispatchInfo rethrows the held failure with its original stack trace, so the
        ' test reports the assert that failed inside the window.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Ticks the first item of a sensitivity window, calculates, and saves the scenario of the 0%
    ''' cell at the project's volume; a cell not yet calculated is not saved. Then, in a culture
    ''' with a decimal comma and with a thin profit, the loss column's cell is refused and the 0%
    ''' cell is saved at the row's fractional volume.
    ''' </summary>
    Private Sub CheckSensitivity(Of T As Form)(handler As String, loss As Integer)
        Ui.Run(Sub()
                   Dim f = BuildProject()
                   ' The main window's margin is taken before the window opens; the 0% cell at the
                   ' project's volume must reproduce it.
                   Dim margin = GlobalVariables.OperatingMargin
                   Dim saved As List(Of String) = Nothing
                   Drive(Of T)(f, handler, Sub(w)
                                               Dim table = DirectCast(w.Controls.Find("dgvSensitivity", True)(0), DataGridView)
                                               ' A cell is selected before any calculation, so
                                               ' saving must be refused with a prompt to calculate.
                                               table.CurrentCell = table.Rows(5).Cells(4)
                                               ' The answer is registered before the click that
                                               ' shows the box; the returned list collects the
                                               ' message text.
                                               Dim empty = Ui.AnswerMessageBox()
                                               Invoke(w, "ToolStripSaveScenario_Click", Nothing, EventArgs.Empty)
                                               Assert.Contains("Calculate", empty.Single())
                                               Assert.Empty(GlobalVariables.Scenarios)
                                               ' Ticking the first item gives the calculation
                                               ' something to vary, so cells off the 0% column
                                               ' differ from the project's margin.
                                               DirectCast(w.Controls.Find("dgvSelectToModify", True)(0), DataGridView).Rows(0).Cells(0).Value = True
                                               DirectCast(w.Controls.Find("btnCalc", True)(0), Button).PerformClick()
                                               ' Row 5 is the project's volume, column 4 the 0% change.
                                               Assert.Equal(margin, CDbl(table.Rows(5).Cells(4).Value), 6)
                                               ' The two ends of the row (columns 1 and 7) must
                                               ' differ, which shows the ticked item actually
                                               ' changed the result.
                                               Assert.NotEqual(CDbl(table.Rows(5).Cells(1).Value), CDbl(table.Rows(5).Cells(7).Value))
                                               table.CurrentCell = table.Rows(5).Cells(4)
                                               ' The callback assigns saved, and it is checked
                                               ' after Drive returns; a failure inside the callback
                                               ' is rethrown by Drive first.
                                               saved = Ui.AnswerMessageBox()
                                               Invoke(w, "ToolStripSaveScenario_Click", Nothing, EventArgs.Empty)
                                           End Sub)
                   Assert.Contains("Scenario saved", saved.Single())
                   ' The saved scenario's revenue must match the main window's at the project's
                   ' volume, to three decimal places.
                   Assert.Equal(GlobalVariables.Revenue, GlobalVariables.Scenarios.Single().Revenue, 3)

                   ' The culture is restored in Finally, so later tests still run with the
                   ' thread's original culture.
                   Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                   Try
                       ' In de-DE the row volume 100.5 is written with a decimal comma, which the
                       ' save must read back as 100.5.
                       Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                       ' At 201 t row 4 is 100.5 t; the sale price leaves a 1% margin there.
                       f.showVolume.Value = 201
                       ' A first calculation at 100.5 t gives the revenue and operating profit
                       ' there; their difference is the costs at that volume.
                       f.CalculateMassBalanceAndPnL(100.5)
                       ' The price is set so revenue at 100.5 t is 1.01 times those costs; for
                       ' example, costs of 50,000 give a price of 1.01 × 50,000 / 100.5 ≈ 502.49
                       ' per tonne.
                       f.productProps.ProductLines(0).Value = 1.01 * (GlobalVariables.Revenue - GlobalVariables.OperatingProfit) / 100.5
                       ' Recalculating with the new price makes GlobalVariables.Revenue the
                       ' thin-profit revenue that the later save must match.
                       f.CalculateMassBalanceAndPnL(100.5)
                       Dim revenue = GlobalVariables.Revenue
                       ' Cleared so the Single() check after Drive sees only the save made in this
                       ' window.
                       GlobalVariables.Scenarios.Clear()
                       Drive(Of T)(f, handler, Sub(w)
                                                   Dim table = DirectCast(w.Controls.Find("dgvSensitivity", True)(0), DataGridView)
                                                   DirectCast(w.Controls.Find("dgvSelectToModify", True)(0), DataGridView).Rows(0).Cells(0).Value = True
                                                   DirectCast(w.Controls.Find("btnCalc", True)(0), Button).PerformClick()
                                                   ' With profit that thin, the change in the loss
                                                   ' column turns the margin negative.
                                                   Assert.True(CDbl(table.Rows(4).Cells(loss).Value) < 0)
                                                   table.CurrentCell = table.Rows(4).Cells(loss)
                                                   Dim refused = Ui.AnswerMessageBox()
                                                   Invoke(w, "ToolStripSaveScenario_Click", Nothing, EventArgs.Empty)
                                                   Assert.Contains("zero or negative", refused.Single())
                                                   table.CurrentCell = table.Rows(4).Cells(4)
                                                   ' The answer is registered even though its text is
                                                   ' unused, so the box raised by a successful save is
                                                   ' handled.
                                                   Ui.AnswerMessageBox()
                                                   Invoke(w, "ToolStripSaveScenario_Click", Nothing, EventArgs.Empty)
                                               End Sub)
                       ' Matching revenue shows the row's volume was read as 100.5 under the
                       ' decimal comma, not as 1005 or 1005 tonnes' worth.
                       Assert.Equal(revenue, GlobalVariables.Scenarios.Single().Revenue, 3)
                   Finally
                       Threading.Thread.CurrentThread.CurrentCulture = culture
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub IngredientsSensitivityCalculatesAndSavesScenario()
        ' Column 7 is the largest change; for an ingredient cost a rise there is what produces the
        ' loss.
        CheckSensitivity(Of frmSensitivity)("btnSensitivity_Click", 7)
    End Sub

    <Fact>
    Public Sub PackagingSensitivityCalculatesAndSavesScenario()
        ' As with ingredients, the largest packaging cost rise, column 7, produces the loss.
        CheckSensitivity(Of frmPackSens)("btnfrmPackSens_Click", 7)
    End Sub

    <Fact>
    Public Sub SalePriceSensitivityCalculatesAndSavesScenario()
        ' For the sale price the loss comes from the largest drop, column 1.
        CheckSensitivity(Of frmPriceSens)("btnPriceSens_Click", 1)
    End Sub

    <Fact>
    Public Sub InflationFillsMarginsByYear()
        Ui.Run(Sub()
                   Dim f = BuildProject()
                   ' At 1600 t the first volume row, 100 t, still makes a profit.
                   f.showVolume.Value = 1600
                   f.CalculateMassBalanceAndPnL(1600)
                   Dim margin = GlobalVariables.OperatingMargin
                   Drive(Of frmInflation)(f, "btnInflation_Click", Sub(w)
                                                                       ' A 5% yearly rise is typed as text into column 3 of
                                                                       ' the first item's row.
                                                                       w.dgvSelectToModify.Rows(0).Cells(3).Value = "5"
                                                                       w.btnCalc.PerformClick()
                                                                       ' Row 4 is the project's volume; costs rising 5% a year lower the margin.
                                                                       Assert.Equal(margin, CDbl(w.dgvSensitivity.Rows(4).Cells(1).Value), 6)
                                                                       Assert.True(CDbl(w.dgvSensitivity.Rows(4).Cells(7).Value) < margin)
                                                                       ' A target between the first volume row's year 1 and year 7 margins recolours that row too.
                                                                       Dim first = w.dgvSensitivity.Rows(0).Cells
                                                                       ' Margins are fractions and the target is a percent,
                                                                       ' so (a + b) × 50 is their midpoint: year 1 at 0.10
                                                                       ' and year 7 at 0.04 give a target of 7. Year 1 then
                                                                       ' sits above it (green) and year 7 below it (red).
                                                                       w.nudTarget.Value = CDec((CDbl(first(1).Value) + CDbl(first(7).Value)) * 50)
                                                                       Assert.Equal({Color.Green, Color.Red}, {first(1).Style.ForeColor, first(7).Style.ForeColor})
                                                                   End Sub)
               End Sub)
    End Sub

    ''' <summary>
    ''' Pumping messages instead of sleeping lets the window's timer keep running while the test
    ''' waits.
    ''' </summary>
    Private Sub Wait(seconds As Double)
        Dim until = Now.AddSeconds(seconds)
        Do While Now < until : Application.DoEvents() : Loop
    End Sub

    <Fact>
    Public Sub DashboardColoursBlocksAndRunsCounter()
        Ui.Run(Sub()
                   Dim f = BuildProject()
                   Drive(Of frmSimulation)(f, "ToolStripSimulation_Click", Sub(w)
                                                                                Dim pbs = w.pnlBottom.Controls.OfType(Of PictureBox)().ToList()
                                                                                ' Choosing kWh makes the block colours follow energy
                                                                                ' use.
                                                                                w.rdbkWhr.Checked = True
                                                                                ' The end blocks stay plain; the block with the most energy is red.
                                                                                Assert.Equal({Color.LightBlue.ToArgb(), Color.FromArgb(255, 255, 0, 80).ToArgb(), Color.LightBlue.ToArgb()},
                                                                                             {pbs(0).BackColor.ToArgb(), pbs(2).BackColor.ToArgb(), pbs(3).BackColor.ToArgb()})
                                                                                ' The two costed blocks must be coloured
                                                                                ' differently.
                                                                                Assert.NotEqual(pbs(1).BackColor, pbs(2).BackColor)
                                                                                Dim start = w.simVolume.Value
                                                                                ' Running for a second and pausing must advance the
                                                                                ' counter; after a further half second it must not
                                                                                ' move, and Reset must return it to the starting
                                                                                ' value.
                                                                                w.btnStart.PerformClick()
                                                                                Wait(1)
                                                                                w.btnPause.PerformClick()
                                                                                Dim paused = w.simVolume.Value
                                                                                Assert.True(paused > start)
                                                                                Wait(0.5)
                                                                                Assert.Equal(paused, w.simVolume.Value)
                                                                                w.btnReset.PerformClick()
                                                                                Assert.Equal(start, w.simVolume.Value)
                                                                                ' With eleven blocks the second row runs right to left, and its pipes join
                                                                                ' neighbours only: none crosses the middle of its third block.
                                                                                For n = 1 To 7 : AddOperation(f, "Mixing") : Next
                                                                                ' The layout is rebuilt by name so the dashboard
                                                                                ' draws the new blocks.
                                                                                Invoke(w, "BuildSimulationLayout", w.pnlBottom)
                                                                                Dim third = w.pnlBottom.Controls.OfType(Of PictureBox)()(10)
                                                                                Using pipes As New Bitmap(w.pnlBottom.Width, w.pnlBottom.Height)
                                                                                    w.pnlBottom.DrawToBitmap(pipes, New Rectangle(Point.Empty, pipes.Size))
                                                                                    ' A 20-pixel vertical strip, 60 px right of the
                                                                                    ' block's left edge and starting 40 px below its
                                                                                    ' top, must be white, meaning no pipe is drawn
                                                                                    ' across it.
                                                                                    Assert.All(Enumerable.Range(third.Top + 40, 20), Sub(y) Assert.Equal(Color.White.ToArgb(), pipes.GetPixel(third.Left + 60, y).ToArgb()))
                                                                                End Using
                                                                            End Sub)
               End Sub)
    End Sub

    ''' <summary>Saves two scenarios from the main window at two volumes, then opens the Investor Hub.</summary>
    Private Sub OpenHub(check As Action(Of frmInvestorHub))
        Dim f = BuildProject()
        ' Two volumes give two scenarios; the first, at 1,200 t, is the one later checks read as
        ' Scenarios(0).
        For Each volume In {1200, 2400}
            f.showVolume.Value = volume
            f.CalculateMassBalanceAndPnL(volume)
            ' Answers the confirmation that the save shows.
            Ui.AnswerMessageBox()
            Invoke(f, "ToolStripSaveScenario_Click", Nothing, EventArgs.Empty)
        Next
        ' T is inferred as frmInvestorHub from check's type.
        Drive(f, "ToolStripINV_Click", check)
    End Sub

    <Fact>
    Public Sub InvestorHubShowsComparesRecalculatesAndDeletes()
        Ui.Run(Sub() OpenHub(Sub(w)
                                 Dim first = GlobalVariables.Scenarios(0)
                                 ' The P&L grid is read into a map from row label to displayed
                                 ' text.
                                 Dim shown = w.dgvPnL.Rows.Cast(Of DataGridViewRow)().ToDictionary(Function(r) CStr(r.Cells(0).Value), Function(r) CStr(r.Cells(1).Value))
                                 ' Amounts are shown with "N0", grouped and without decimals, so
                                 ' the expected strings use the same format.
                                 Assert.Equal(first.EquipmentInvestment.ToString("N0"), shown("Equipment Investment"))
                                 Assert.Equal(first.OtherInvestment.ToString("N0"), shown("Other Capital Investments"))
                                 Assert.Equal((first.EquipmentInvestment + first.OtherInvestment).ToString("N0"), shown("Total Capital Investment"))
                                 Assert.Equal(2, w.chCashComp.Series.Count)
                                 ' Clearing the second scenario's Include cell must leave only the
                                 ' first scenario's series on the chart.
                                 w.dgvScenarios.Rows(1).Cells("Include").Value = False
                                 Assert.Equal(first.Name, w.chCashComp.Series.Single().Name)

                                 Dim npv = w.lblNPV.Text
                                 ' Changing the rate text must recompute the NPV label without any
                                 ' button press.
                                 w.txtDiscountRate.Text = "20"
                                 Assert.NotEqual(npv, w.lblNPV.Text)
                                 ' Undiscounted, the NPV is the sum of the flows: minus the fund raising in year 0, then profit less adjustments and capital investment.
                                 w.txtDiscountRate.Text = "0"
                                 Dim g = w.dgvCashflow
                                 ' Column 0 is year 0 and is left out of the sum. Each later
                                 ' column adds row 2 less rows 4 and 3, and the fund raising is
                                 ' typed in thousands, hence × 1000.
                                 Dim flows = -1000 * CDbl(w.txtFundRaising.Text) + Enumerable.Range(1, g.ColumnCount - 1).Sum(Function(c) CDbl(g(c, 2).Value) - CDbl(g(c, 4).Value) - CDbl(g(c, 3).Value))
                                 ' "C0" uses the current culture's currency format, matching the
                                 ' label.
                                 Assert.Equal($"NPV = {flows:C0}", w.lblNPV.Text)

                                 w.dgvScenarios.Rows(1).Selected = True
                                 ' Yes confirms the deletion.
                                 Dim asked = Ui.AnswerMessageBox(DialogResult.Yes)
                                 Invoke(w, "DeleteScenario_Click", Nothing, EventArgs.Empty)
                                 Assert.Contains("Delete scenario", asked.Single())
                                 ' Only the first scenario remains, both in the shared list and in
                                 ' the grid.
                                 Assert.Equal({first}, GlobalVariables.Scenarios)
                                 Assert.Equal(1, w.dgvScenarios.Rows.Count)
                             End Sub))
    End Sub

    <Fact>
    Public Sub InvestorHubCashFlowTakesACapitalInvestmentTypedInYear2()
        Ui.Run(Sub() OpenHub(Sub(w)
                                 ' Row 3 is Capital Investment, row 7 Cash at the end of the period.
                                 Dim g = w.dgvCashflow
                                 ' Cash at the end of year 2 before any edit.
                                 Dim cashEnd = CDbl(g(2, 7).Value)
                                 ' Clicks Capital Investment in Year 0 (the scenario's, over 1,000) and then in Year 2, as a user does.
                                 For Each column In {0, 2}
                                     ' Protected OnMouseDown is invoked at a point 5 px inside
                                     ' each cell, so the current cell moves the way a user's click
                                     ' moves it, ending on Year 2.
                                     Dim r = g.GetCellDisplayRectangle(column, 3, False)
                                     Invoke(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, r.X + 5, r.Y + 5, 0))
                                 Next
                                 Assert.Equal(New Point(2, 3), g.CurrentCellAddress)
                                 ' The edit is typed into the editing control and committed by
                                 ' Tab, as a user would commit it.
                                 g.BeginEdit(True)
                                 g.EditingControl.Text = "5000"
                                 Invoke(g, "ProcessTabKey", Keys.Tab)
                                 ' Year 2's closing cash must fall by exactly the 5,000 typed in.
                                 Assert.Equal(cashEnd - 5000, CDbl(g(2, 7).Value))
                             End Sub))
    End Sub

    <Fact>
    Public Sub InvestorHubMonteCarloFillsStatistics()
        Ui.Run(Sub() OpenHub(Sub(w)
                                 w.btnRunMC.PerformClick()
                                 ' The run finishes asynchronously; the list fills when its
                                 ' completion message appears, and the loop pumps messages for up
                                 ' to 30 seconds until then.
                                 Dim done = Ui.AnswerMessageBox()
                                 Dim until = Now.AddSeconds(30)
                                 Do While done.Count = 0 AndAlso Now < until : Application.DoEvents() : Loop
                                 ' The histogram centres on the scenario's own ROI, operating profit over its capital, within 3%.
                                 Dim average = Double.Parse(w.lblStats.Text.Split(":"c, "%"c)(1), Globalization.CultureInfo.CurrentCulture)
                                 Assert.InRange(average, GlobalVariables.Scenarios(0).ROI * 0.97, GlobalVariables.Scenarios(0).ROI * 1.03)
                                 ' The histogram counts must add up to 1,000 samples.
                                 Assert.Equal(1000, w.chartMC.Series("ROI Histogram").Points.Sum(Function(p) p.YValues(0)))
                             End Sub))
    End Sub
End Class
