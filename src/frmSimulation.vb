''' <summary>
''' Draws every block from Form1.blocks on pnlBottom and colours it by the view picked with the
''' radio buttons. The first and last process steps are never coloured, so they keep the default
''' LightBlue.
''' </summary>
Public Class frmSimulation

    Private Const BlockWidth As Integer = 120
    Private Const BlockHeight As Integer = 60
    Private iconCache As New Dictionary(Of String, Image)(StringComparer.OrdinalIgnoreCase)

    Dim Parameter As String = ""
    Dim legendTitle As String = ""
    Dim legendUnit As String = ""
    Dim legendMin As Double
    Dim legendMax As Double
    Dim AvailableHours As Double
    Dim AnnualProductionVolume As Double
    Dim AllowMachineAddition As Boolean = False
    Private WithEvents SimTimer As New Timer()
    Dim SimRunning As Boolean = False
    Dim SimStepSize As Double = 1.0
    Dim SimInterval As Integer = 100
    Dim InitialAnnualProductionVolume As Double
    Dim BottleneckSimRunning As Boolean = False
    Private legendGradient As Bitmap
    Private cacheMin As Double
    Private cacheMax As Double

    Private Sub frmSimulation_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        BuildSimulationLayout(Me.pnlBottom)

    End Sub

    ''' <summary>
    ''' Lays blocks out in a snake of up to three rows of eight. Example: i = 10 gives row 1, col 2.
    ''' Row 1 runs right to left, so col becomes 5, Left = 50 + 5 * 170 = 900 and Top = 20 + 1 * 130
    ''' = 150. The row pitch uses BlockHeight (60), not the 100 px box height.
    ''' </summary>
    Private Sub BuildSimulationLayout(pnl As Panel)
        pnl.SuspendLayout()
        Try
            ' clear any old controls
            pnl.Controls.Clear()

            Dim numBlocks = 0

            numBlocks = Form1.blocks.Count

            ' layout parameters
            Dim blocksPerRow As Integer = 8
            Dim horizontalSpacing As Integer = 50
            Dim verticalSpacing As Integer = 70
            Dim leftMargin As Integer = 50
            Dim topMargin As Integer = 20

            For i As Integer = 0 To numBlocks - 1

                ' --- set up tag for unit properties ---
                Dim unit = CType(Form1.blocks(i).Tag, UnitProps)

                ' --- configure the block appearance & behavior ---
                Dim pb As New PictureBox() With {
                   .Size = New Size(BlockWidth, 100),
                   .BackColor = Color.LightBlue,
                   .BorderStyle = BorderStyle.FixedSingle,
                   .SizeMode = PictureBoxSizeMode.Normal,
                   .Cursor = Cursors.Hand,
                   .Tag = unit
               }

                ' --- assign the icon ---
                Dim icon As Image = Nothing

                ' try the project's Resources‑file first
                Try
                    ' Any exception here is swallowed, including a null operation name or a
                    ' resource that is not an Image, so lookup goes on to the next source.
                    Dim res = My.Resources.ResourceManager.GetObject(unit.Operation)
                    If res IsNot Nothing Then icon = CType(res, Image)
                Catch ex As Exception ' resource not found or type mismatch
                    ' deliberately swallow – we’ll fall back below
                End Try

                ' fall back to the stored path if we still don’t have an icon
                If icon Is Nothing AndAlso
                     Not String.IsNullOrEmpty(unit.ImagePath) AndAlso
                     IO.File.Exists(unit.ImagePath) Then
                    Try
                        icon = Image.FromFile(unit.ImagePath)
                    Catch ex As Exception
                        ' ignore load failure, we’ll try the Icons folder
                    End Try
                End If

                If icon Is Nothing Then
                    icon = LoadIcon(unit.Operation)
                End If

                pb.Image = icon


                ' --- figure its row and column in the grid ---
                Dim row As Integer = (i \ blocksPerRow) Mod 3   ' 0‒2 repeating
                Dim col As Integer = i Mod blocksPerRow

                ' if the row is odd, invert the column so flow goes R→L on that row
                If row Mod 2 = 1 Then
                    col = blocksPerRow - 1 - col
                End If

                ' set its location
                pb.Left = leftMargin + col * (BlockWidth + horizontalSpacing)
                pb.Top = topMargin + row * (BlockHeight + verticalSpacing)

                ' --- finally add it to the panel (no click handlers needed—read-only) ---

                AddHandler pb.Paint, AddressOf SimBlock_Paint

                pnl.Controls.Add(pb)
            Next

            ' --- draw any connecting “pipes” after the blocks ---
            RemoveHandler pnl.Paint, AddressOf Me.pnl_PaintPipes
            AddHandler pnl.Paint, AddressOf Me.pnl_PaintPipes

        Finally
            pnl.ResumeLayout()
            pnl.Invalidate()     ' force a repaint
        End Try
    End Sub

    Private Sub frmSimulation_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The timer is not in components, so closing the form would leave a running simulation
        ' ticking.
        SimTimer.Dispose()
    End Sub

    Private Sub frmSimulation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim p As Reflection.PropertyInfo
        ' DoubleBuffered is protected on Panel, so it is set through reflection to reduce flicker
        ' when the pipes are repainted.
        p = pnlBottom.GetType().GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        p.SetValue(pnlBottom, True, Nothing)

        SimTimer.Interval = SimInterval

        ' The legend handler is attached once here, while the block handlers are attached per
        ' block in BuildSimulationLayout.
        AddHandler pnlLegend.Paint, AddressOf Legend_Paint

    End Sub

    Private Sub pnl_PaintPipes(sender As Object, e As PaintEventArgs)
        Dim pnl = CType(sender, Panel)

        ' gather and sort the PictureBoxes in true layout order (odd rows run right to left)
        Dim boxes = pnl.Controls.OfType(Of PictureBox)() _
        .OrderBy(Function(pb) pb.Top) _
        .ThenBy(Function(pb) If(CInt((pb.Top - 20) / 130) Mod 2 = 0, pb.Left, -pb.Left)) _
        .ToList()
        ' With fewer than two blocks there is nothing to connect.
        If boxes.Count < 2 Then Exit Sub

        ' the background colour to use for the pipe
        ' (use the panel's back-colour instead of White)
        Dim bg = pnl.BackColor

        ' draw each connector
        For idx = 0 To boxes.Count - 2
            Dim b1 = boxes(idx)
            Dim b2 = boxes(idx + 1)

            ' figure out row & column
            Dim r1 = CInt((b1.Top - 20) / 130)        ' topMargin=20, row pitch=BlockHeight+verticalSpacing=130
            Dim r2 = CInt((b2.Top - 20) / 130)
            Dim isEvenRow = (r1 Mod 2 = 0)

            ' endpoints (flip left/right on odd rows)
            Dim x1 = If(isEvenRow, b1.Right, b1.Left)
            Dim y1 = b1.Top + b1.Height \ 2
            Dim x2 = If(isEvenRow, b2.Left, b2.Right)
            Dim y2 = b2.Top + b2.Height \ 2

            If r1 = r2 Then
                ' same row → single segment
                DrawPipe(e.Graphics, New Point(x1, y1), New Point(x2, y2), bg, b1)
            Else
                ' row change → one vertical drop at the same horizontal end
                Dim pA As New Point(x1, y1)
                Dim pB As New Point(x1, y2)   ' <— use x1, not x2
                DrawPipe(e.Graphics, pA, pB, bg, b1)
                DrawPipe(e.Graphics, pB, New Point(x2, y2), bg, b1)
            End If
        Next
    End Sub

    Private Sub DrawPipeOld(g As Graphics, p1 As Point, p2 As Point, bg As Color)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' outer outline
        Using outerPen As New Pen(Color.DimGray, 10)
            outerPen.StartCap = Drawing2D.LineCap.Round
            outerPen.EndCap = Drawing2D.LineCap.Round
            g.DrawLine(outerPen, p1, p2)
        End Using

        ' inner fill = panel’s background color
        Using innerPen As New Pen(bg, 5)
            innerPen.StartCap = Drawing2D.LineCap.Round
            innerPen.EndCap = Drawing2D.LineCap.Round
            g.DrawLine(innerPen, p1, p2)
        End Using
    End Sub


    ''' <summary>
    ''' Pipe thickness and colour follow the source block's simulated utilization, capped at 100.
    ''' Example: 50% gives width 3 + 4 = 7, red CInt(127.5) = 128 and green 128. Blocks without
    ''' simulation data draw as a 3 px green pipe. The inner background-coloured stroke (width /
    ''' 2.5) makes the pipe look hollow.
    ''' </summary>
    Private Sub DrawPipe(g As Graphics, p1 As Point, p2 As Point, bg As Color, srcBlock As PictureBox)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' determine utilization from simulation data
        Dim utilization As Double = 0
        If BlockSimData.ContainsKey(srcBlock) Then
            utilization = BlockSimData(srcBlock).Utilization
        End If
        Dim width As Single = 3 + (8 * Math.Min(utilization, 100) / 100)
        Dim red As Integer = CInt(255 * Math.Min(utilization, 100) / 100)
        Dim green As Integer = CInt(255 * (1 - (Math.Min(utilization, 100) / 100)))
        Dim pipeColor As Color = Color.FromArgb(255, red, green, 0)
        Using outerPen As New Pen(pipeColor, width)
            outerPen.StartCap = Drawing2D.LineCap.Round
            outerPen.EndCap = Drawing2D.LineCap.Round
            g.DrawLine(outerPen, p1, p2)
        End Using
        Using innerPen As New Pen(bg, width / 2.5F)
            innerPen.StartCap = Drawing2D.LineCap.Round
            innerPen.EndCap = Drawing2D.LineCap.Round
            g.DrawLine(innerPen, p1, p2)
        End Using
    End Sub

    ''' <summary>
    ''' Misses are cached as Nothing too, so a missing or unreadable icon file is looked for only
    ''' once per operation name. Keys ignore case (see iconCache).
    ''' </summary>
    Private Function LoadIcon(ByVal unitOperation As String) As Image
        ' 1) already cached?
        If iconCache.ContainsKey(unitOperation) Then
            Return iconCache(unitOperation)
        End If

        ' 2) try loading from disk
        Try
            Dim iconPath = IO.Path.Combine(Application.StartupPath, "Icons", unitOperation & ".png")
            If IO.File.Exists(iconPath) Then
                Dim img = Image.FromFile(iconPath)
                iconCache(unitOperation) = img
                Return img
            End If
        Catch
            ' swallow any LoadError and fall back
        End Try

        ' 3) fallback
        iconCache(unitOperation) = Nothing
        Return Nothing

    End Function

    ''' <summary>
    ''' Handles all three inputs. Example with the defaults: 250 days * 75 / 100 * 1 shift * 8 h =
    ''' 1500 hours. Every utilization and unit-count view divides by AvailableHours.
    ''' </summary>
    Private Sub nudUtilization_ValueChanged(sender As Object, e As EventArgs) Handles nudDays.ValueChanged, NudShifts.ValueChanged, nudUtilization.ValueChanged
        AvailableHours = nudDays.Value * nudUtilization.Value / 100 * NudShifts.Value * 8
        lblHours.Text = Math.Round(AvailableHours, 0)
        ' Recolours whatever view is currently selected so it reflects the new hours.
        RunVisualization()
    End Sub

    Private Sub simVolume_ValueChanged(sender As Object, e As EventArgs) Handles simVolume.ValueChanged
        ' ProductionHours, ManHours, NumberofUnits and the fallback in SimBlock_Paint read this
        ' field. kWhr, OneUtilization and the other overlays read simVolume.Value directly. The
        ' two agree only after this handler has run.
        AnnualProductionVolume = Convert.ToDouble(simVolume.Value)
        RunVisualization()
    End Sub

    ''' <summary>
    ''' Parameter must hold exactly the strings set in the radio handlers and tested in
    ''' SimBlock_Paint. An empty value, meaning no view chosen yet, does nothing.
    ''' </summary>
    Private Sub RunVisualization()
        Select Case Parameter
            Case "ProductionHours"
                rdbProductionHours_CheckedChanged()
            Case "ManHours"
                rdbManHours_CheckedChanged()
            Case "EnergykWhr"
                rdbkWhr_CheckedChanged()
            Case "OneUtilization"
                rdbOneUtilization_CheckedChanged()
            Case "NumberofUnits"
                rdbNumberUnits_CheckedChanged()
            Case "MultipleUtilization"
                rdbMultipleUtilization_CheckedChanged()
            Case Else
                ' nothing to do
        End Select
    End Sub

    ''' <summary>
    ''' Has no parameters so RunVisualization can call it directly. It also fires on uncheck, which
    ''' the Checked test ignores.
    ''' </summary>
    Private Sub rdbProductionHours_CheckedChanged() Handles rdbProductionHours.CheckedChanged
        If rdbProductionHours.Checked Then

            Parameter = "ProductionHours"

            ' Seeded high so the first throughput replaces it. If every block is skipped it stays
            ' at the seed and only the legend changes.
            Dim minHours As Double = 1000000
            Dim maxHours As Double = 0

            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For
                If minHours > unit.EquipmentThroughput Then
                    minHours = unit.EquipmentThroughput
                End If
            Next pb

            Dim minValue As Double = 0
            ' The slowest block sets the top of the scale. Example: volume 100 with throughputs 5
            ' and 20 gives max 20 hours, and the blocks score 20 and 5.
            Dim maxValue As Double = AnnualProductionVolume / minHours

            ' loop through each block, set its stretched image and overlay
            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For

                ' Assigning to Integer rounds to the nearest value, with halves going to even, so
                ' 12.5 becomes 12.
                Dim blockValue As Integer = AnnualProductionVolume / unit.EquipmentThroughput

                ' set the backgorund basod on value
                pb.BackColor = GetValueColor(blockValue, minValue, maxValue)
                pb.Invalidate()
            Next pb

            ' --- update the legend display ---
            legendTitle = "Production Hours"
            legendUnit = ""       ' no units
            legendMin = minValue
            legendMax = maxValue
            pnlLegend.Invalidate()   ' force a repaint of the legend
        End If
    End Sub

    Private Sub rdbManHours_CheckedChanged() Handles rdbManHours.CheckedChanged

        If rdbManHours.Checked Then
            Parameter = "ManHours"

            Dim minManHours As Double = 0
            Dim maxManHours As Double = 0

            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For
                ' Hours times crew size. Example: 100 / 5 * 3 = 60 man-hours.
                Dim val = AnnualProductionVolume / unit.EquipmentThroughput * unit.LaborCrew
                If maxManHours < val Then maxManHours = val
            Next pb

            Dim minValue As Double = 0
            Dim maxValue As Double = maxManHours
            Dim manHours As Double = 0

            ' loop through each block, set its stretched image and overlay
            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For
                manHours = AnnualProductionVolume / unit.EquipmentThroughput * unit.LaborCrew
                pb.BackColor = GetValueColor(manHours, minValue, maxValue)
                pb.Invalidate()
            Next pb

            ' --- update the legend display ---
            legendTitle = "Man-Hours"
            legendUnit = ""       ' no units
            legendMin = minValue
            legendMax = maxValue
            pnlLegend.Invalidate()   ' force a repaint of the legend

        End If

    End Sub

    Private Sub rdbkWhr_CheckedChanged() Handles rdbkWhr.CheckedChanged
        If rdbkWhr.Checked Then

            Parameter = "EnergykWhr"

            ' 1) figure out annual volume and total available hours
            Dim annualVolume As Double = Convert.ToDouble(simVolume.Value)

            ' 2) max total kWhr load on any block (for legend scaling)
            Dim minLoad As Double = 0.0
            Dim maxLoad As Double = 0.0

            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For
                ' Hours times energy per hour. Example: 100 / 5 * 40 = 800 kWhr.
                Dim val = annualVolume / unit.EquipmentThroughput * unit.EquipmentEnergy
                If val > maxLoad Then maxLoad = val
            Next pb

            Dim minValue As Double = 0.0
            Dim maxValue As Double = maxLoad

            Dim energy As Double = 0.0

            ' loop through each block, set its stretched image and overlay
            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For
                energy = annualVolume / unit.EquipmentThroughput * unit.EquipmentEnergy
                pb.BackColor = GetValueColor(energy, minValue, maxValue)
                pb.Invalidate()
            Next pb

            ' --- update the legend display ---
            legendTitle = "Energy (kWhr)"
            legendUnit = ""       ' no units
            legendMin = minValue
            legendMax = maxValue
            pnlLegend.Invalidate()   ' force a repaint of the legend

        End If
    End Sub

    Private Sub rdbOneUtilization_CheckedChanged() Handles rdbOneUtilization.CheckedChanged
        If rdbOneUtilization.Checked Then

            Parameter = "OneUtilization"

            ' 1) figure out annual volume and total available hours
            Dim annualVolume As Double = Convert.ToDouble(simVolume.Value)

            ' 2) for scaling your rectangle width: find the maximum utilization
            Dim minUtilization As Double = 0.0
            Dim maxUtilization As Double = 100.0

            ' 3) for the legend: compute each block’s own utilization
            Dim minValue As Double = 0.0
            Dim maxValue As Double = 100.0

            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For

                ' Load of a single machine against available hours. Example: 3000 / 2 / 1500 * 100
                ' = 100%. Values above 100 are clamped to full red by GetValueColor.
                Dim blockUtil As Double = annualVolume / unit.EquipmentThroughput / AvailableHours * 100

                ' set the backgorund basod on value
                pb.BackColor = GetValueColor(blockUtil, minValue, maxValue)
                pb.Invalidate()
            Next pb

            ' --- update the legend display ---
            legendTitle = "Utilization (%)"
            legendUnit = ""       ' no units
            legendMin = minValue
            legendMax = maxValue
            pnlLegend.Invalidate()   ' force a repaint of the legend

        End If
    End Sub

    Private Sub rdbNumberUnits_CheckedChanged() Handles rdbNumberUnits.CheckedChanged
        If rdbNumberUnits.Checked Then

            Parameter = "NumberofUnits"

            ' compute the raw (theoretical) number of units for each block
            Dim minUnits As Double = 0 ' floor of pool
            Dim maxUnits As Double = 0   ' will hold the max raw value

            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For

                Dim rawUnits = Math.Ceiling(AnnualProductionVolume / unit.EquipmentThroughput / AvailableHours / (nudMaxUtilization.Value / 100))
                If maxUnits < rawUnits Then maxUnits = rawUnits
            Next pb

            ' determine minimum of legend
            Dim minValue As Double = 1
            ' ensure legendMax is at least minValue + 1 so the gradient isn’t degenerate
            Dim maxValue As Double = Math.Max(2, maxUnits)

            ' loop again: discretize each block’s raw count, then color & draw
            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                Dim unit = TryCast(pb.Tag, UnitProps)
                If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For

                ' raw number of units
                Dim rawUnits = Math.Ceiling(AnnualProductionVolume / unit.EquipmentThroughput / AvailableHours / (nudMaxUtilization.Value / 100))

                pb.BackColor = GetValueColor(rawUnits, minValue, maxValue)
                pb.Invalidate()  ' force redraw of this block
            Next pb

            ' --- update the legend display ---
            legendTitle = "Number of units needed"
            legendUnit = ""       ' no units
            legendMin = minValue
            legendMax = maxValue
            pnlLegend.Invalidate()   ' force a repaint of the legend

        End If
    End Sub

    Private Sub rdbMultipleUtilization_CheckedChanged() Handles rdbMultipleUtilization.CheckedChanged
        If rdbMultipleUtilization.Checked Then
            Parameter = "MultipleUtilization"

            ' Determine annual volume
            Dim annualVolume As Double = Convert.ToDouble(simVolume.Value)

            ' For color scaling we assume utilization between 0 and 100%
            Dim minValue As Double = 0.0
            Dim maxValue As Double = 100.0

            For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
                ' Use the utilization recorded from simulation if available
                Dim simData As SimProps = Nothing
                ' Data recorded by the bottleneck run takes precedence over the static estimate.
                If BlockSimData.TryGetValue(pb, simData) Then
                    pb.BackColor = GetValueColor(simData.Utilization, minValue, maxValue)
                Else
                    ' Fallback: recalc utilization using the “reset” algorithm (each machine at 100% except last one)
                    Dim unit = TryCast(pb.Tag, UnitProps)
                    If unit Is Nothing Or unit.UnitStep = 1 Or unit.UnitStep = Form1.blocks.Count Then Continue For

                    Dim requiredHours As Double = annualVolume / unit.EquipmentThroughput / AvailableHours
                    ' The load is spread evenly over the machines needed. Example: 2.0 loads at
                    ' 90% needs 3 machines, each averaging 2 / 3 = 66.7%.
                    Dim numUnits As Double = Math.Ceiling(requiredHours / (nudMaxUtilization.Value / 100))
                    Dim averageUtilization As Double = (requiredHours / numUnits) * 100
                    pb.BackColor = GetValueColor(averageUtilization, minValue, maxValue)
                    pb.Invalidate()
                End If
            Next pb

            ' Update legend
            legendTitle = "Utilization (%)"
            legendUnit = ""   ' no unit appended
            legendMin = minValue
            legendMax = maxValue
            pnlLegend.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Parameterless so the bottleneck button can call it. A second call while running does
    ''' nothing, which also keeps the recorded start volume.
    ''' </summary>
    Private Sub btnStart_Click() Handles btnStart.Click
        If Not SimRunning Then
            SimRunning = True
            ' Remembered so Reset can put the volume back.
            InitialAnnualProductionVolume = Convert.ToDouble(simVolume.Value)
            SimTimer.Start()

            btnStart.Enabled = False
            btnPause.Enabled = True
            btnReset.Enabled = True
        End If
    End Sub

    Private Sub btnPause_Click(sender As Object, e As EventArgs) Handles btnPause.Click
        If SimRunning Then
            SimTimer.Stop()
            SimRunning = False
            btnStart.Enabled = True
            btnPause.Enabled = False
        End If
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        SimTimer.Stop()
        SimRunning = False
        ' only restore a volume that was recorded when the simulation started
        If InitialAnnualProductionVolume >= simVolume.Minimum Then
            ' InitialAnnualProductionVolume is 0 until Start is first pressed. The Minimum of 10
            ' therefore stops Reset from writing 0 before any run.
            simVolume.Value = InitialAnnualProductionVolume
        End If
        btnStart.Enabled = True
        btnPause.Enabled = False
        btnReset.Enabled = True

        ' reset live debottlenecking
        BottleneckSimRunning = False
        ' Added machine counts in BlockSimData are kept here. Only Run Analysis clears them.
        btnBottleneckSimStart.Enabled = True

    End Sub

    Private Sub SimTimer_Tick(sender As Object, e As EventArgs) Handles SimTimer.Tick
        ' Adds SimStepSize every SimInterval ms, which is 10 tons per second with the defaults.
        ' The value is capped at Maximum, but the timer keeps ticking there. Setting Value raises
        ' ValueChanged, which redraws the current view.
        simVolume.Value = Math.Min(simVolume.Maximum, simVolume.Value + CDec(SimStepSize))

        ' If the user switches to another view during an analysis, the volume keeps rising but
        ' bottleneck checks stop.
        If Parameter = "MultipleUtilization" And BottleneckSimRunning Then
            UpdateMultipleUtilizationDuringSimulation()
        End If
    End Sub

    Private Sub UpdateBlockColors(valueSelector As Func(Of UnitProps, Double), title As String, unit As String)
        Dim allVals = pnlBottom.Controls.OfType(Of PictureBox)() _
        .Select(Function(pb) As Double
                    Dim u = TryCast(pb.Tag, UnitProps)
                    Return If(u Is Nothing, Double.NaN, valueSelector(u))
                End Function) _
        .Where(Function(v) Not Double.IsNaN(v)) _
        .ToList()

        If allVals.Count = 0 Then Return

        Dim minVal As Double = 0
        Dim maxVal As Double = allVals.Max()

        For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
            Dim uProp = TryCast(pb.Tag, UnitProps)
            If uProp Is Nothing Or uProp.UnitStep = 1 Or uProp.UnitStep = Form1.blocks.Count Then Continue For
            Dim v = valueSelector(uProp)
            pb.BackColor = GetValueColor(v, minVal, maxVal)
            pb.Invalidate()
        Next pb

        ' --- update the legend display ---
        legendTitle = title
        legendUnit = unit
        legendMin = minVal
        legendMax = maxVal
        pnlLegend.Invalidate()   ' force a repaint of the legend

    End Sub

    ''' <summary>
    ''' Maps val onto a green-yellow-red ramp with fixed blue 80. Example: res 0.25 gives r = 128
    ''' and g = 255, while res 0.75 gives r = 255 and g = 128. Values outside the range are clamped.
    ''' Equal bounds return LightGreen.
    ''' </summary>
    Private Function GetValueColor(val As Double, minVal As Double, maxVal As Double) As Color
        ' guard divide‑by‑zero when minVal=maxVal
        If maxVal = minVal Then Return Color.LightGreen

        ' let res ∈ [0..1]
        Dim res = (val - minVal) / (maxVal - minVal)
        res = Math.Max(0, Math.Min(1, res))

        ' red goes 0→255 over res∈[0..0.5], green goes 255→0 over res∈[0.5..1]
        Dim r As Integer, g As Integer
        If res < 0.5 Then
            r = CInt(510 * res)
            g = 255
        Else
            r = 255
            g = CInt(510 * (1 - res))
        End If

        Return Color.FromArgb(255, r, g, 80)
    End Function

    ''' <summary>
    ''' The gradient bitmap is rebuilt only when the panel size or the legend bounds change. Labels
    ''' and title are redrawn on every paint, so a title change alone needs no rebuild.
    ''' </summary>
    Private Sub Legend_Paint(sender As Object, e As PaintEventArgs)
        Dim pnl = CType(sender, Panel)
        Dim g = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

        ' Draw a horizontal gradient on the top part of the legend panel
        Dim gradientRect As New Rectangle(10, 30, pnl.Width - 20, 25)

        ' (Re)build the cached gradient bitmap if any key parameter changed
        If legendGradient Is Nothing OrElse
           legendGradient.Width <> pnl.Width OrElse
           legendGradient.Height <> pnl.Height OrElse
           Math.Abs(cacheMin - legendMin) > 0.0001 OrElse
           Math.Abs(cacheMax - legendMax) > 0.0001 Then

            ' Cache the current legend parameters
            cacheMin = legendMin
            cacheMax = legendMax

            ' Widens a zero-width range for the gradient only. Example: 0 to 0 becomes -1 to 1,
            ' and 40 to 40 becomes 38 to 42. The labels still show legendMin and legendMax.
            If cacheMax = cacheMin Then
                Dim epsilon As Double = If(cacheMin = 0, 1, Math.Abs(cacheMin) * 0.05)
                cacheMin -= epsilon
                cacheMax += epsilon
            End If

            legendGradient?.Dispose()
            legendGradient = New Bitmap(pnl.Width, pnl.Height)
            Using bg As Graphics = Graphics.FromImage(legendGradient)
                bg.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' Draw vertical slices across gradientRect
                Dim steps As Integer = Math.Max(1, gradientRect.Width)
                For i As Integer = 0 To steps - 1
                    ' Dividing by steps - 1 makes the last slice land exactly on cacheMax.
                    Dim frac As Double = i / CDbl(steps - 1)
                    Dim value As Double = cacheMin + frac * (cacheMax - cacheMin)
                    Dim c As Color = GetValueColor(value, cacheMin, cacheMax)
                    Using p As New Pen(c)
                        bg.DrawLine(p, gradientRect.Left + i, gradientRect.Top,
                                    gradientRect.Left + i, gradientRect.Bottom)
                    End Using
                Next
                ' then outline it once
                bg.DrawRectangle(Pens.Black, gradientRect)
            End Using
        End If
        ' The bitmap is panel-sized, so drawing it at 0,0 places the gradient at gradientRect.
        g.DrawImageUnscaled(legendGradient, 0, 0)


        ' --- minimum label ---
        Using f As New Font("Segoe UI", 8)
            g.DrawString(
            String.Format("{0:N1}", legendMin),
            f, Brushes.Black,
            gradientRect.Left - 5, gradientRect.Bottom + 2
        )
            ' --- maximum label (right‑aligned within the gradientRect) ---
            Dim maxText = String.Format("{0:N1}", legendMax)
            Dim sizeMax = g.MeasureString(maxText, f)
            g.DrawString(maxText, f, Brushes.Black, gradientRect.Right - sizeMax.Width + 5, gradientRect.Bottom + 2)
        End Using

        ' --- title at top ---
        If Not String.IsNullOrWhiteSpace(legendTitle) Then
            Using f As New Font("Segoe UI", 9, FontStyle.Bold)
                Dim txt = legendTitle
                Dim size = g.MeasureString(txt, f)
                g.DrawString(txt, f, Brushes.Black, (pnl.Width - size.Width) / 2, gradientRect.Top - 20)
            End Using
        End If

    End Sub

    ' Always store each block's overall utilization & unit count
    Private Class SimProps
        Public Property NumberOfUnits As Integer = 1
        Public Property Utilization As Double = 0.0
    End Class

    ''' <summary>
    ''' Icon on top (80 px wide in a 120 px block), step and name at y 60–80, view value at y
    ''' 80–100. Unlike the colouring passes, the value is drawn for the first and last steps too.
    ''' </summary>
    Private Sub SimBlock_Paint(sender As Object, e As PaintEventArgs)
        Dim pic = CType(sender, PictureBox)
        Dim unit = TryCast(pic.Tag, UnitProps)
        If unit Is Nothing Then Exit Sub

        Dim g = e.Graphics
        g.Clear(pic.BackColor)

        ' If there is an icon, draw it at the top portion of the block.
        If pic.Image IsNot Nothing Then
            Dim imageRect As New Rectangle(20, 0, pic.Width - 40, BlockHeight)
            g.DrawImage(pic.Image, imageRect)
        End If

        ' Draw the block number and label.
        Dim font = New Font("Segoe UI", 9, FontStyle.Bold)
        Dim fmt As New StringFormat With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Near
            }

        Dim brush As New SolidBrush(Color.Black)
        Dim label As String = $"{unit.UnitStep}. {unit.Operation}"
        Dim textRect As New Rectangle(0, BlockHeight, pic.Width, 20)
        g.DrawString(label, font, brush, textRect, fmt)

        ' With no view chosen, only the name is shown.
        If Parameter = "" Then
            font.Dispose()
            fmt.Dispose()
            brush.Dispose()
            Exit Sub
        End If

        ' Draw the overlay according to the chosen parameter.
        Select Case Parameter

            Case "ProductionHours"
                label = Math.Round(simVolume.Value / unit.EquipmentThroughput, 0) & " hours"
            Case "ManHours"
                label = Math.Round(simVolume.Value / unit.EquipmentThroughput * unit.LaborCrew, 0) & " man-hours"
            Case "EnergykWhr"
                label = Math.Round(simVolume.Value / unit.EquipmentThroughput * unit.EquipmentEnergy, 0) & " kWhr"
            Case "OneUtilization"
                label = Math.Round(simVolume.Value / unit.EquipmentThroughput / AvailableHours * 100, 0) & "%"
            Case "NumberofUnits"
                label = CStr(Math.Ceiling(AnnualProductionVolume / unit.EquipmentThroughput / AvailableHours / (nudMaxUtilization.Value / 100)))
            Case "MultipleUtilization"
                Dim sim As SimProps = Nothing
                If BlockSimData.TryGetValue(pic, sim) Then
                    ' Display stored utilization and unit count
                    label = $"{Math.Round(sim.Utilization, 0)}% (x{sim.NumberOfUnits})"
                Else
                    '  compute on the fly like before
                    Dim reqHours = AnnualProductionVolume / unit.EquipmentThroughput / AvailableHours
                    ' Ceiling then Integer assignment gives a whole machine count of at least 1
                    ' for positive load.
                    Dim nUnits As Integer = Math.Ceiling(reqHours / (nudMaxUtilization.Value / 100))
                    Dim avgUtil = reqHours / nUnits * 100
                    label = $"{Math.Round(avgUtil, 0)}% (x{nUnits})"
                End If
        End Select

        textRect = New Rectangle(0, 80, pic.Width, 20)
        g.DrawString(label, font, brush, textRect, fmt)
        font.Dispose()
        fmt.Dispose()
        brush.Dispose()

    End Sub

    ''' <summary>
    ''' InitializeSimData must run before checking the radio button. Checking it fires
    ''' rdbMultipleUtilization_CheckedChanged, which reads BlockSimData. If the button is already
    ''' checked, no event fires.
    ''' </summary>
    Private Sub btnBottleneckSimStart_Click(sender As Object, e As EventArgs) Handles btnBottleneckSimStart.Click
        btnBottleneckSimStart.Enabled = False
        BottleneckSimRunning = True
        InitializeSimData()
        rdbMultipleUtilization.Checked = True  ' Force Option 6 display
        btnStart_Click()

    End Sub

    ' A dictionary that tracks the simulation state per block (PictureBox)
    Private BlockSimData As New Dictionary(Of PictureBox, SimProps)


    ''' <summary>
    ''' Only steps between the first and last get simulation state, so only they can become
    ''' bottlenecks.
    ''' </summary>
    Private Sub InitializeSimData()
        BlockSimData.Clear()
        For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
            Dim unit = TryCast(pb.Tag, UnitProps)
            If unit Is Nothing OrElse unit.UnitStep = 1 OrElse unit.UnitStep = Form1.blocks.Count Then Continue For
            ' Initialize simulation properties for each block.
            Dim sim As New SimProps()
            BlockSimData(pb) = sim
        Next pb
    End Sub

    ''' <summary>
    ''' Utilization is spread across the block's current machine count. Example: 2700 / (1 * 1500 *
    ''' 2) * 100 = 90%, which triggers a bottleneck at a 90% limit.
    ''' </summary>
    Private Sub UpdateMultipleUtilizationDuringSimulation()
        Dim annualVolume As Double = Convert.ToDouble(simVolume.Value)
        ' We'll use these min/max values for color coding (0 to maximum allowed per block)
        Dim minUtilization As Double = 0
        ' The colour scale tops out at the limit, so a block at its limit shows full red.
        Dim maxAllowed As Double = Convert.ToDouble(nudMaxUtilization.Value)

        For Each pb As PictureBox In pnlBottom.Controls.OfType(Of PictureBox)()
            Dim unit = TryCast(pb.Tag, UnitProps)
            If unit Is Nothing Then Continue For
            If Not BlockSimData.ContainsKey(pb) Then Continue For

            Dim sim As SimProps = BlockSimData(pb)
            ' Compute new required hours based on the current annual volume
            Dim requiredHours As Double = annualVolume / (unit.EquipmentThroughput * AvailableHours * sim.NumberOfUnits)
            sim.Utilization = requiredHours * 100

            ' Update the block’s color based on the new utilization percentage.
            pb.BackColor = GetValueColor(sim.Utilization, minUtilization, maxAllowed)

            ' Update overlay: draw utilization percentage and unit count.
            UpdateBlockOverlay(pb, sim.Utilization, sim.NumberOfUnits)

            ' Check for bottleneck condition: if utilization meets/exceeds allowed maximum.
            If sim.Utilization >= Convert.ToDouble(nudMaxUtilization.Value) Then
                HandleBottleneck(pb, unit, sim)
                ' Only the first bottleneck in control order is handled per tick. Later blocks
                ' keep their previous values until the next tick.
                Exit For  ' Stop further processing by exiting the loop
            End If

        Next pb
    End Sub

    ''' <summary>
    ''' The timer is stopped before the modal dialogs because MessageBox pumps messages and a
    ''' running timer would tick underneath it.
    ''' </summary>
    Private Sub HandleBottleneck(pb As PictureBox, u As UnitProps, sim As SimProps)
        ' Pause simulation immediately
        SimTimer.Stop()
        SimRunning = False

        ' Highlight the bottleneck block before prompting.
        pb.BackColor = Color.White
        pb.Invalidate()

        Dim message As String = $"⚠️ Block '{u.UnitStep}.{u.Operation}' reached {sim.Utilization:N1}% utilization (limit = {nudMaxUtilization.Value:N0}%)." & vbCrLf &
                                "Would you like to add another machine and continue?"

        Dim result = MessageBox.Show(message, "Bottleneck Reached", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.Yes Then
            ' Increment the unit count for this block.
            sim.NumberOfUnits += 1
            MessageBox.Show($"Added a new unit. Total units: {sim.NumberOfUnits}. Simulation will resume.",
                            "Debottlenecked", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Resume simulation.
            SimRunning = True
            UpdateBlockOverlay(pb, sim.Utilization, sim.NumberOfUnits)
            pb.Invalidate()
            SimTimer.Start()
        Else
            ' Maintain the paused state (simulation already stopped) and prompt the user.
            MessageBox.Show("Simulation stopped by user.", "Simulation Ended", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Do not resume simulation.
        End If
    End Sub

    ''' <summary>
    ''' Draws straight onto the control, so the text lasts only until the next Paint. SimBlock_Paint
    ''' then redraws the same figures from BlockSimData.
    ''' </summary>
    Private Sub UpdateBlockOverlay(pb As PictureBox, utilization As Double, numUnits As Integer)
        ' Obtain Graphics object to draw the overlay.
        Using g As Graphics = pb.CreateGraphics()
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
            Dim font As Font = New Font("Segoe UI", 9, FontStyle.Bold)
            Dim fmt As New StringFormat() With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Near
            }

            ' Define a rectangle in the lower portion of the block to show the overlay.
            Dim rect As New Rectangle(0, 80, pb.Width, 20)
            Dim text As String = $"{Math.Round(utilization, 0)}% (x{numUnits})"

            Using fill As New SolidBrush(pb.BackColor)
                g.FillRectangle(fill, rect)
            End Using
            g.DrawString(text, font, Brushes.Black, rect, fmt)
            font.Dispose()
            fmt.Dispose()
        End Using
    End Sub

    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click

    End Sub
End Class
