' Builds and maintains the block-flow diagram, where each unit operation is a PictureBox on
' pnlDiagramCanvas whose Tag holds a UnitProps, kept in display order in the blocks list. Adding a
' block is followed by renumbering steps, repositioning, resizing the canvas and recalculating the
' mass balance and P&L. Every data change ends by invalidating the blocks, so Block_Paint redraws
' them. Block_Paint turns UnitProps values into labelled text through GetUnitPropValue, which
' reads properties by name via reflection and reads the per-step NumberOfUnits and Utilization
' arrays. Clicking a block selects it and sends editing either to a dialog (ingredients, products)
' or to propGrid, whose edits come back through PropertyGrid_PropertyValueChanged. The volume
' control drives ShowVolume_Change, and CheckAddingAnotherMachine caps that volume at the slowest
' middle block's capacity unless the user allows more machines.
Imports System.Drawing.Drawing2D
Imports System.Text.Json
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Outer panel of the diagram area; its Resize handler sizes pnlDiagramCanvas and places it
    ''' inside, below pnlDiagramHeader.
    ''' </summary>
    Friend WithEvents pnlBFDiagram As Panel

    ' === Toolbar Heights in Unit Blocks
    Friend WithEvents pnlDiagramHeader As Panel
    ''' <summary>
    ''' Title of the P&amp;L, rewritten by ShowVolume_Change with the current annual volume.
    ''' </summary>
    Friend WithEvents lblPnLTitle As Label

    ' === Key Form prperties Descritpion change and selectedItemSubitem change monitoring
    Friend WithEvents lblPropertiesDescription As Label
    ''' <summary>
    ''' Editor for the selected middle block's UnitProps; it is hidden while an ingredients or
    ''' products block is selected, and its selection changes feed lblPropertiesDescription.
    ''' </summary>
    Friend WithEvents propGrid As PropertyGrid

    ' === Array of Unit Blocks ===

    ' Unit Block Units
    Private Const TopMargin As Integer = 100
    ''' <summary>
    ''' Operation names of the fixed first and last blocks; AddBlockAtEnd refuses both, and new
    ''' blocks go in ahead of the Products block.
    ''' </summary>
    Private Const IngredientsOperation As String = "Ingredients"
    Private Const ProductsOperation As String = "Products"

    ' Unit Block Variables
    Private selectedBlock As PictureBox

    ''' <summary>
    ''' Machine count per step, indexed by UnitStep - 1, so entries match block positions only after
    ''' UpdateUnitSteps has run.
    ''' </summary>
    Private NumberOfUnits As Integer()
    ''' <summary>
    ''' Hours per year a machine can run; CheckAddingAnotherMachine compares the hours the volume
    ''' needs at the slowest block against this.
    ''' </summary>
    Private AvailableProductionHours As Double
    ''' <summary>
    ''' Written from the user's answer in CheckAddingAnotherMachine.
    ''' </summary>
    Private AllowMachineAddition As Boolean

    ' Helper function for UnitProp per annual volume
    Private Sub DrawIngredientsSummary(g As Graphics, ingredients As List(Of IngredientLine), centerX As Integer, startY As Integer, totalVolume As Double)
        ' Draws a row of up to four rounded boxes centred on centerX and placed above startY, each
        ' showing an ingredient's name, share and tonnage of totalVolume.
        If ingredients Is Nothing OrElse ingredients.Count = 0 Then Return

        ' Only named ingredients with a positive share are kept, largest first; if none are left,
        ' nothing is drawn.
        Dim ranked = ingredients.
        Where(Function(p) p.IngredientPercent > 0 AndAlso Not String.IsNullOrWhiteSpace(p.IngredientName)).
        OrderByDescending(Function(p) p.IngredientPercent).
        ToList()

        ' If more than 4, group the rest under "Other"
        If ranked.Count > 4 Then
            ' Five or more ingredients become the top three plus one summed Other box, so at most
            ' four boxes appear; shares 40, 25, 15, 12, 8 give 40, 25, 15 and Other 20. Exactly
            ' four are shown as they are.
            Dim top3 As List(Of IngredientLine) = ranked.Take(3).ToList()
            Dim other As New IngredientLine With {
            .IngredientName = "Other",
            .IngredientPercent = ranked.Skip(3).Sum(Function(p) p.IngredientPercent)
        }
            other.IngredientCost = 0
            ranked = top3
            ranked.Add(other)
        End If

        Dim boxW As Integer = 90
        Dim boxH As Integer = 45
        Dim gap As Integer = 10
        ' Row width includes the gaps: four boxes give 4*90 + 3*10 = 390, so the row starts 195 px
        ' left of centerX.
        Dim totalW As Integer = ranked.Count * boxW + (ranked.Count - 1) * gap
        Dim startX As Integer = centerX - totalW \ 2

        For i As Integer = 0 To ranked.Count - 1
            ' Boxes sit 20 px above startY, so their top edge is at startY - 65.
            Dim rect As New Rectangle(startX + i * (boxW + gap), startY - boxH - 20, boxW, boxH)
            ' Draw rounded rectangle
            Using path As New GraphicsPath
                ' Each corner arc uses a 15 px bounding square, which gives a 7.5 px corner
                ' radius.
                Dim radius As Integer = 15
                ' Top left corner
                path.AddArc(rect.X, rect.Y, radius, radius, 180, 90)
                ' Top right corner
                path.AddArc(rect.Right - radius, rect.Y, radius, radius, 270, 90)
                ' Bottom right corner
                path.AddArc(rect.Right - radius, rect.Bottom - radius, radius, radius, 0, 90)
                ' Bottom left corner
                path.AddArc(rect.X, rect.Bottom - radius, radius, radius, 90, 90)
                path.CloseFigure()
                g.FillPath(Brushes.LightGreen, path)
                g.DrawPath(Pens.Black, path)
            End Using

            ' Calculate tonnage
            Dim tons As Double = totalVolume * ranked(i).IngredientPercent / 100

            ' Bold header: Name (Percent, Tons)
            Dim fontName As New Font("Segoe UI", 9, FontStyle.Bold)
            Dim fontNormal As New Font("Segoe UI", 8, FontStyle.Regular)
            Dim format As New StringFormat With {.Alignment = StringAlignment.Center}
            ' Tons are totalVolume times the share, so 20,000 t at 12.5% gives 2,500 t. The name
            ' is centred in the top 20 px, and share and tons share one detail strip, aligned left
            ' and right.
            g.DrawString(ranked(i).IngredientName, fontName, Brushes.Black, New RectangleF(rect.X, rect.Y + 5, rect.Width, 20), format)
            Dim rectDetails As New RectangleF(rect.X + 4, rect.Y + 28, rect.Width - 8, 18)
            format.Alignment = StringAlignment.Near
            g.DrawString($" {ranked(i).IngredientPercent:0.0}%", fontNormal, Brushes.Black, rectDetails, format)
            format.Alignment = StringAlignment.Far
            g.DrawString($"{tons:0,0}t", fontNormal, Brushes.Black, rectDetails, format)
            ' Fonts and format are created and released once per box.
            fontName.Dispose()
            fontNormal.Dispose()
            format.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Applies the volume control's value as the annual volume, then refreshes everything that
    ''' depends on it.
    ''' </summary>
    Private Sub ShowVolume_Change()

        ' Does nothing until the diagram holds at least two blocks.
        If blocks.Count < 2 Then Exit Sub

        ' Update unit property annual volume and tonnage and percent
        processProps.AnnualVolume = showVolume.Value


        ' Update Block PnL title
        lblPnLTitle.Text = "Profit and Loss Statement for Annual Volume of " & processProps.AnnualVolume & " ton"

        ' Refresh Unit Property Grid
        CalculateMassBalanceAndPnL(processProps.AnnualVolume)
        ' Runs after the mass balance and P&L recalculation, so the finance grid and the repaints
        ' below show the new volume.
        UpdateFinanceGrid(processProps.AnnualVolume)
        pnlDiagramCanvas.Invalidate()

        ' Refresh Diagram blocks and diagram Canvas
        For Each pic In blocks
            pic.Invalidate()
        Next

    End Sub

    ''' <summary>
    ''' Finds the middle block with the lowest throughput. When the chosen volume needs more hours
    ''' there than AvailableProductionHours, it asks whether to allow more machines or cap the
    ''' volume.
    ''' </summary>
    Private Sub CheckAddingAnotherMachine()
        ' The starting value bounds the search, so a block at or above 1,000,000 t/hr is never
        ' picked; with no middle block carrying UnitProps, the index stays 0.
        Dim lowestThroughput As Double = 1000000
        Dim bottleneckBlockIndex As Integer
        ' First and last blocks are skipped; the stored index is the 1-based number printed on the
        ' block.
        For i As Integer = 1 To blocks.Count - 2
            Dim block As PictureBox = blocks(i)
            Dim unit As UnitProps = TryCast(block.Tag, UnitProps)
            If unit Is Nothing Then Continue For
            If lowestThroughput > unit.EquipmentThroughput Then
                lowestThroughput = unit.EquipmentThroughput
                bottleneckBlockIndex = i + 1
            End If
        Next


        ' Hours needed at the bottleneck are volume / throughput: 50,000 t at 10 t/hr needs 5,000
        ' h, which exceeds 4,000 available hours.
        If Convert.ToDouble(showVolume.Value) / lowestThroughput > AvailableProductionHours Then

            ' Largest volume the bottleneck can handle, rounded to whole tons: 10 t/hr * 4,000 h =
            ' 40,000 t.
            Dim maxCapacity As Integer = Math.Round(lowestThroughput * AvailableProductionHours, 0)


            'If ask user to add process through put.
            Dim dr As DialogResult = MessageBox.Show($"You have reached the maximum capacity for this process as Block {bottleneckBlockIndex} is a buttleneck." & vbCrLf &
                    $"Max capacity is {maxCapacity} ton" & vbCrLf &
                    "Do you want to allow addition of more machines for blocks that reach 100% capacity?" & vbCrLf &
                    $"If you select No, Annual Production Volume will be capped at {maxCapacity} ton",
                    "Bottleneck Reached",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' Yes keeps the requested volume; No writes the capacity back into the volume control.
            If dr = DialogResult.Yes Then
                AllowMachineAddition = True

            Else
                AllowMachineAddition = False
                showVolume.Value = maxCapacity
            End If
        End If
    End Sub
    ''' <summary>
    ''' Redraws one block: the background, the image and the numbered first line, plus, for middle
    ''' blocks only, a second line and left and right side texts.
    ''' </summary>
    Private Sub Block_Paint(sender As Object, e As PaintEventArgs)
        ' The mass balance and P&L are recalculated on every paint of every block, so the values
        ' read below match the current volume.
        CalculateMassBalanceAndPnL(processProps.AnnualVolume)
        Dim pb As PictureBox = CType(sender, PictureBox)
        Dim unit As UnitProps = TryCast(pb.Tag, UnitProps)
        If unit Is Nothing Then Return
        Dim g As Graphics = e.Graphics

        ' Draw background
        g.Clear(Color.LightBlue)

        ' Draw picture at top (leave space for text)
        Dim pictureRect As Rectangle
        If pb.Image IsNot Nothing Then
            ' The image fills the top BlockHeight pixels with a 20 px margin on each side; the
            ' first text line starts at BlockHeight, just below it.
            pictureRect = New Rectangle(20, 0, pb.Width - 40, BlockHeight)
            g.DrawImage(pb.Image, pictureRect)
        End If

        ' Compose the three lines of text
        Dim blockIndex As Integer = blocks.IndexOf(pb)
        Dim font1 As New Font("Segoe UI", 9, FontStyle.Bold)
        Dim font2 As New Font("Segoe UI Emoji", 8)
        Dim brush As New SolidBrush(Color.Black)
        Dim format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}

        ' --- 1st line: blockIndex. 1st line prop value ---
        Dim prop1Value As String = GetUnitPropValue(processProps.BlockFirstLine, unit)
        ' The number is the block's position in blocks plus one, so the third block reads "3.
        ' ...".
        Dim text1 As String = $"{blockIndex + 1}. {prop1Value}"
        Dim rectLine1 As New Rectangle(0, BlockHeight, pb.Width, 20)
        g.DrawString(text1, font1, brush, rectLine1, format)

        ' --- 2nd line: 2nd line prop value (not for first/last block) ---
        If blockIndex <> 0 AndAlso blockIndex <> blocks.Count - 1 Then
            ' Only middle blocks get the second line and the side texts; the first and last blocks
            ' show just the numbered line.
            Dim prop2Value As String = GetUnitPropValue(processProps.BlockSecondLine, unit)
            ' The second line is drawn at a fixed y of 78, not relative to BlockHeight.
            Dim rectLine2 As New Rectangle(0, 78, pb.Width, 20)
            g.DrawString(prop2Value, font2, brush, rectLine2, format)

            ' Draw left and right properties (not for ingredients/products)
            ' For left text
            Dim leftValue As String = GetUnitPropValue(processProps.BlockLeftText, unit)
            If Not String.IsNullOrWhiteSpace(leftValue) Then
                ' Side texts fill a strip GridStep wide and 40 px tall at y 20, overlapping the
                ' image area; the right strip starts 34 px from the right edge.
                Dim rectLeft As New Rectangle(2, 20, GridStep, 40)
                Dim leftFormat As New StringFormat With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center}
                g.DrawString(leftValue, font2, brush, rectLeft, leftFormat)
                leftFormat.Dispose()
            End If


            ' For right text
            Dim rightValue As String = GetUnitPropValue(processProps.BlockRightText, unit)
            If Not String.IsNullOrWhiteSpace(rightValue) Then
                Dim rectRight As New Rectangle(pb.Width - 34, 20, GridStep, 40)
                Dim rightFormat As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                g.DrawString(rightValue, font2, brush, rectRight, rightFormat)
                rightFormat.Dispose()
            End If
        End If
        ' Drawing objects are released at the end of each paint.
        font1.Dispose()
        font2.Dispose()
        brush.Dispose()
        format.Dispose()
    End Sub

    ' Helper to get value for a given property name from unit block class UnitProp
    Private Function GetUnitPropValue(choice As String, uprops As UnitProps) As String
        ' choice names one UnitProps property, several joined with "+", or one of the special
        ' names handled below; a blank choice gives an empty string.
        If String.IsNullOrWhiteSpace(choice) Then Return ""

        'Icons, symbol and units
        Dim propMap As New Dictionary(Of String, (Symbol As String, Unit As String))(StringComparer.OrdinalIgnoreCase) From {
            {"LaborCrew", ("👤 ", "")},
            {"EquipmentEnergy", ("⚡ ", " kW")},
            {"EquipmentCost", ("⚙️$", "k")},
            {"EquipmentMaintenance", ("🛠️ $", "k")},
            {"TemperatureIn", ("", vbCrLf & "°C")},
            {"TemperatureOut", ("", vbCrLf & "°C")},
            {"Pressure", ("", vbCrLf & "bar")},
            {"EquipmentThroughput", ("", vbCrLf & "t/hr")},
            {"EquipmentFootprint", ("", " m²")},
            {"PercentUtilization", ("♻️ ", "%")},
            {"NumberofUnits", ("x", "")}
        }


        ' If choice has "+", split and process each property
        If choice.Contains("+") Then
            ' Each part is trimmed and stripped of spaces, so "Labor Crew + Equipment Energy"
            ' reads LaborCrew and EquipmentEnergy. Parts that are not UnitProps properties are
            ' dropped, so the special names give nothing here.
            Dim propNames As String() = choice.Split("+"c)
            Dim results As New List(Of String)

            For Each pname In propNames

                pname = pname.Trim().Replace(" ", "")
                Dim propInfo As System.Reflection.PropertyInfo = GetType(UnitProps).GetProperty(pname, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase)
                If propInfo IsNot Nothing Then
                    ' Property lookup ignores case, and so does the propMap lookup, but the cost
                    ' check below compares exact spelling.
                    Dim value As String = CStr(propInfo.GetValue(uprops))

                    ' Costs are shown in thousands, rounded: 125,400 becomes "⚙️$125k".
                    If pname = "EquipmentMaintenance" Or pname = "EquipmentCost" Then value = Math.Round(propInfo.GetValue(uprops) / 1000, 0)

                    ' Add icon and unit if defined
                    If propMap.ContainsKey(pname) Then
                        Dim mapping = propMap(pname)
                        value = $"{mapping.Symbol}{value}{mapping.Unit}"
                    End If

                    results.Add(value)
                End If
            Next

            ' Parts are joined with three spaces, for example "👤 3   ⚡ 45 kW".
            Return String.Join("   ", results)
        Else
            ' Reflection is tried first, so the special names are reached only when UnitProps has
            ' no property of that name.
            Dim pname As String = choice.Trim().Replace(" ", "")
            Dim propInfo As System.Reflection.PropertyInfo = GetType(UnitProps).GetProperty(
                pname,
                System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase)

            If propInfo IsNot Nothing Then
                Dim value As String = CStr(propInfo.GetValue(uprops))
                ' Cost is shown in thousands, as in combined lines.
                If pname = "EquipmentMaintenance" Or pname = "EquipmentCost" Then value = Math.Round(propInfo.GetValue(uprops) / 1000, 0)
                If propMap.ContainsKey(pname) Then
                    Dim mapping = propMap(pname)
                    value = $"{mapping.Symbol}{value}{mapping.Unit}"
                End If
                Return value
            ElseIf pname = "NumberofUnits" Then
                ' Steps are 1-based, so step 2 reads index 1 of NumberOfUnits.
                Dim value As String = NumberOfUnits(uprops.UnitStep - 1).ToString()
                Dim mapping = propMap(pname)
                value = $"{mapping.Symbol}{value}{mapping.Unit}"
                Return value
            ElseIf pname = "PercentUtilization" Then
                ' Utilization is stored as a fraction, so 0.85 shows as "♻️ 85%".
                Dim value As String = Math.Round(Utilization(uprops.UnitStep - 1) * 100, 0).ToString()
                Dim mapping = propMap(pname)
                value = $"{mapping.Symbol}{value}{mapping.Unit}"
                Return value
                ' Special case for MachineandAvailableHours
            ElseIf pname = "MachineandAvailableHours" Then
                ' Hours of machine time the annual volume needs at this throughput, rounded to
                ' whole hours: 40,000 t at 10 t/hr gives 4,000.
                Dim machineDemand As Integer = Math.Round((processProps.AnnualVolume / uprops.EquipmentThroughput), 0)
                ' Dividing by utilization scales the figure up: 4,000 at 0.8 gives 5,000, shown as
                ' "4000 of 5000 hours".
                Dim availableHours As Double = machineDemand / Utilization(uprops.UnitStep - 1)
                Dim value As String = machineDemand & " of " & availableHours & " hours"
                Return value
            Else
                Return ""
            End If

        End If

    End Function

    ''' <summary>
    ''' Centres every block horizontally and stacks the blocks VerticalSpacing apart, starting at
    ''' TopMargin, in list order.
    ''' </summary>
    Private Sub RepositionBlocks()
        ' Skipped while the canvas has no width.
        If pnlDiagramCanvas.Width <= 0 Then Exit Sub

        Dim xBlock As Integer = (pnlDiagramCanvas.ClientSize.Width - BlockWidth) \ 2

        For i As Integer = 0 To blocks.Count - 1
            ' The third block (i = 2) sits at 100 + 2 * VerticalSpacing.
            Dim y As Integer = TopMargin + i * VerticalSpacing
            blocks(i).Location = New Point(xBlock, y)
        Next

        pnlDiagramCanvas.Invalidate()
    End Sub

    ' This assign values to unit properties step.
    Private Sub UpdateUnitSteps()
        ' Sets each block's step to its 1-based list position; it is called after the list changes
        ' so steps and the per-step arrays stay aligned.
        For i As Integer = 0 To blocks.Count - 1
            Dim pb As PictureBox = blocks(i)
            Dim u As UnitProps = TryCast(pb.Tag, UnitProps)
            If u IsNot Nothing Then
                u.SetStep(i + 1)
            End If
        Next i

        If selectedBlock IsNot Nothing Then
            ' The grid is refreshed so a selected block shows its new step.
            propGrid.Refresh()
        End If
    End Sub

    Private Sub PnlBFDiagram_Resize(sender As Object, e As EventArgs) Handles pnlBFDiagram.Resize
        ' The canvas is placed 5 px under the header and narrowed by the scrollbar width plus 4
        ' px, never below zero; its height and the block layout then follow.
        Dim canvasTop = pnlDiagramHeader.Bottom + 5


        pnlDiagramCanvas.Width = Math.Max(0, pnlBFDiagram.ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 4)
        pnlDiagramCanvas.Location = New Point(0, canvasTop)
        EnsureCanvasMinSize()
        RepositionBlocks()
    End Sub

    Private Sub EnsureCanvasMinSize()
        Dim mockbarHeight As Integer = 80
        ' Height is the larger of the visible height less 80 px and the height the blocks need, so
        ' the canvas fills the panel and grows as blocks are added.
        Dim availableH As Integer = Math.Max(0, pnlBFDiagram.ClientSize.Height - mockbarHeight)

        ' Leaves room for TopMargin, one VerticalSpacing per block, the last block's BlockHeight
        ' and a 20 px margin.
        Dim requiredH As Integer = TopMargin + blocks.Count * VerticalSpacing + BlockHeight + 20

        pnlDiagramCanvas.Height = Math.Max(requiredH, availableH)
    End Sub

    Private Sub PropertyGrid_PropertyValueChanged(ByVal sender As Object, ByVal e As PropertyValueChangedEventArgs) Handles propGrid.PropertyValueChanged
        ' Refresh the selected block’s graphics
        If selectedBlock IsNot Nothing Then
            ' The Tag of a selected block must be a UnitProps.
            Dim unit As UnitProps = CType(selectedBlock.Tag, UnitProps)
            ' The match is on the display label, so renaming that label stops the image from
            ' reloading. A missing file falls back to the icon for the unit operation.
            If e.ChangedItem.Label = "Path to Block Image" Then
                ' An image loaded from a file is released; cached icons are shared by other blocks.
                If selectedBlock.Image IsNot Nothing AndAlso Not iconCache.ContainsValue(selectedBlock.Image) Then selectedBlock.Image.Dispose()
                If System.IO.File.Exists(unit.ImagePath) Then
                    selectedBlock.Image = Image.FromFile(unit.ImagePath)
                Else
                    selectedBlock.Image = LoadIcon(unit.Operation)
                End If
            End If
            pnlDiagramCanvas.Invalidate()
        End If

        ' All blocks are repainted, not only the selected one, because each block's paint reads
        ' the recalculated balance.
        For Each pb In blocks
            pb.Invalidate()
        Next

        CalculateMassBalanceAndPnL(processProps.AnnualVolume)
        UpdateFinanceGrid(processProps.AnnualVolume)
        pnlDiagramCanvas.Invalidate()
    End Sub

    Private Sub PropertyGrid_SelectedGridItemChanged(sender As Object, e As SelectedGridItemChangedEventArgs) Handles propGrid.SelectedGridItemChanged
        ' Category rows leave the description label showing the last property's text.
        If e.NewSelection IsNot Nothing AndAlso Not e.NewSelection.GridItemType = GridItemType.Category Then

            lblPropertiesDescription.Text = e.NewSelection.PropertyDescriptor.DisplayName & ":" & vbCrLf & e.NewSelection.PropertyDescriptor.Description
        End If
    End Sub

    ''' <summary>
    ''' Moves the grid's label/value splitter to labelWidth through non-public members found by
    ''' reflection, trying the _gridView field first and then the GridView property. If neither is
    ''' found, the splitter keeps its current place.
    ''' </summary>
    Private Sub ResizePropertyGridColumns(ByVal pg As PropertyGrid, ByVal labelWidth As Integer)
        Try
            Dim gridView As Object = Nothing
            Dim gridViewField = pg.GetType().GetField("_gridView", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            If gridViewField IsNot Nothing Then
                gridView = gridViewField.GetValue(pg)
            End If

            If gridView Is Nothing Then
                Dim gridViewProp = pg.GetType().GetProperty("GridView", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
                If gridViewProp IsNot Nothing Then
                    gridView = gridViewProp.GetValue(pg)
                End If
            End If

            If gridView IsNot Nothing Then
                Dim moveSplitterTo = gridView.GetType().GetMethod("MoveSplitterTo", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
                If moveSplitterTo IsNot Nothing Then
                    moveSplitterTo.Invoke(gridView, New Object() {labelWidth})
                End If
            End If
        Catch ex As Exception
            ' Silently ignore if not found
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a toolbox item appends its operation. Toolbox PictureBoxes carry the
    ''' operation name string in Tag, whereas blocks carry UnitProps.
    ''' </summary>
    Private Sub Tool_DoubleClick(sender As Object, e As EventArgs)
        Dim pb As PictureBox = TryCast(sender, PictureBox)
        If pb Is Nothing Then Exit Sub

        ' Get stored op name from Tag
        Dim operationName As String = CType(pb.Tag, String)
        AddBlockAtEnd(operationName)
    End Sub

    ''' <summary>
    ''' Creates a middle block for unitOperation, fills its UnitProps from UnitOpLibrary when the
    ''' operation is listed there, and inserts the block ahead of the Products block.
    ''' </summary>
    Private Sub AddBlockAtEnd(unitOperation As String)

        ' Ingredients and Products, in any letter case, are not added here.
        If String.Equals(unitOperation, IngredientsOperation, StringComparison.OrdinalIgnoreCase) OrElse
            String.Equals(unitOperation, ProductsOperation, StringComparison.OrdinalIgnoreCase) Then Exit Sub

        ' The block height is TopMargin (100 px), not the 80 px used by CreateBlock.
        Dim pb As New PictureBox With {
        .Size = New Size(BlockWidth, TopMargin),
        .BackColor = Color.LightBlue,
        .BorderStyle = BorderStyle.FixedSingle,
        .SizeMode = PictureBoxSizeMode.Normal,
        .Cursor = Cursors.Hand
    }

        ' The step given here is provisional; UpdateUnitSteps below sets the real position.
        Dim newUnit As New UnitProps(unitOperation, blocks.Count + 1)
        If UnitOpLibrary.ContainsKey(unitOperation) Then
            Dim uo = UnitOpLibrary(unitOperation)

            ' Library values may be JSON numbers, numeric JSON strings or plain numbers, so "12.5"
            ' and 12.5 both give 12.5. Anything else, including null, reads as 0.
            Dim GetPercent = Function(value As Object) As Double
                                 If value Is Nothing Then Return 0.0
                                 If TypeOf value Is JsonElement Then
                                     Dim el As JsonElement = CType(value, JsonElement)
                                     Select Case el.ValueKind
                                         Case JsonValueKind.Number
                                             Return el.GetDouble()
                                         Case JsonValueKind.String
                                             Dim s As String = el.GetString()
                                             If IsNumeric(s) Then
                                                 Return Convert.ToDouble(s)
                                             End If
                                     End Select
                                 ElseIf IsNumeric(value) Then
                                     Return Convert.ToDouble(value)
                                 End If
                                 Return 0.0
                             End Function

            'Transfer Data from Unit Operation to unit props
            ' Make sure to use GetPercent for each block percent!
            newUnit.MaterialToNext_Name = uo.ToNextName
            newUnit.MaterialToNext_Percent = GetPercent(uo.ToNextPercent)

            If uo.ProductNames IsNot Nothing AndAlso uo.ProductNames.Count > 0 Then
                ' Only the first three products are copied, in order, into the Product1 to
                ' Product3 slots.
                For i = 0 To Math.Min(uo.ProductNames.Count, 3) - 1
                    Dim product = uo.ProductNames(i)
                    Dim name As String = product("Name").ToString()
                    Dim percent As Double = 0.0
                    If product.ContainsKey("Percent") Then percent = GetPercent(product("Percent"))
                    Select Case i
                        Case 0
                            newUnit.Product1_Name = name
                            newUnit.Product1_Percent = percent
                        Case 1
                            newUnit.Product2_Name = name
                            newUnit.Product2_Percent = percent
                        Case 2
                            newUnit.Product3_Name = name
                            newUnit.Product3_Percent = percent
                    End Select

                Next
            End If

            ' Only the first entry of each waste and water list is used; when Percent is missing,
            ' the property keeps its existing value.
            If uo.WasteDryNames IsNot Nothing AndAlso uo.WasteDryNames.Count > 0 Then
                Dim waste = uo.WasteDryNames(0)
                newUnit.WasteDry_Name = waste("Name").ToString()
                If waste.ContainsKey("Percent") Then newUnit.WasteDry_Percent = GetPercent(waste("Percent"))
            End If

            If uo.WasteWetNames IsNot Nothing AndAlso uo.WasteWetNames.Count > 0 Then
                Dim waste = uo.WasteWetNames(0)
                newUnit.WasteWet_Name = waste("Name").ToString()
                If waste.ContainsKey("Percent") Then newUnit.WasteWet_Percent = GetPercent(waste("Percent"))
            End If

            If uo.WaterOutNames IsNot Nothing AndAlso uo.WaterOutNames.Count > 0 Then
                Dim waste = uo.WaterOutNames(0)
                newUnit.WaterOut_Name = waste("Name").ToString()
                If waste.ContainsKey("Percent") Then newUnit.WaterOut_Percent = GetPercent(waste("Percent"))
            End If

            If uo.EquipmentTypes IsNot Nothing AndAlso uo.EquipmentTypes.Count > 0 Then
                newUnit.EquipmentType = uo.EquipmentTypes(0)
            End If
        End If

        If Not String.IsNullOrEmpty(newUnit.ImagePath) AndAlso System.IO.File.Exists(newUnit.ImagePath) Then
            pb.Image = Image.FromFile(newUnit.ImagePath)
        Else
            pb.Image = LoadIcon(unitOperation)
        End If
        ' Every new block starts at the process-wide throughput.
        newUnit.EquipmentThroughput = processProps.ProcessThroughput
        pb.Tag = newUnit
        AddHandler pb.Click, AddressOf Block_Click

        ' Insert before ProductsOperation if there is one, else just add to end
        Dim idx As Integer = FindBlockIndexByOperation(ProductsOperation)
        ' Inserting at the Products index pushes Products one place down, so [Ingredients, X,
        ' Products] plus a new block becomes [Ingredients, X, New, Products].
        If idx >= 0 Then
            pnlDiagramCanvas.Controls.Add(pb)
            blocks.Insert(idx, pb) ' Insert before the product block
        Else
            pnlDiagramCanvas.Controls.Add(pb)
            blocks.Add(pb)
        End If

        ' Order matters: steps are renumbered before layout and recalculation so per-step values
        ' line up, and the paint handler is attached only once the data is ready.
        UpdateUnitSteps()
        RepositionBlocks()
        EnsureCanvasMinSize()
        CalculateMassBalanceAndPnL(processProps.AnnualVolume)
        UpdateFinanceGrid(processProps.AnnualVolume)
        AddHandler pb.Paint, AddressOf Block_Paint
    End Sub

    ''' <summary>
    ''' Same conversion rules as the GetPercent lambda in AddBlockAtEnd, written as a member.
    ''' </summary>
    Private Function GetPercent(value As Object) As Double
        If value Is Nothing Then Return 0.0

        If TypeOf value Is JsonElement Then
            Dim el As JsonElement = CType(value, JsonElement)
            If el.ValueKind = JsonValueKind.Number Then
                Return el.GetDouble()
            ElseIf el.ValueKind = JsonValueKind.String AndAlso IsNumeric(el.GetString()) Then
                Return Convert.ToDouble(el.GetString())
            End If
        ElseIf IsNumeric(value) Then
            Return Convert.ToDouble(value)
        End If

        Return 0.0
    End Function

    Private Sub Block_Click(sender As Object, e As EventArgs)
        Dim pb As PictureBox = CType(sender, PictureBox)
        SelectBlock(pb)
    End Sub


    ''' <summary>
    ''' Moves the 3D-border highlight to pb, then routes editing by operation: dialogs for
    ''' ingredients and products, the property grid for everything else.
    ''' </summary>
    Private Sub SelectBlock(pb As PictureBox)
        ' Handle selection highlighting
        If selectedBlock IsNot Nothing Then
            selectedBlock.BorderStyle = BorderStyle.FixedSingle
        End If
        selectedBlock = pb
        If selectedBlock IsNot Nothing Then
            selectedBlock.BorderStyle = BorderStyle.Fixed3D
        End If
        ' pb must carry a UnitProps in Tag.
        Dim unit As UnitProps = TryCast(pb.Tag, UnitProps)
        ' Decide if this block is editable
        If unit.Operation = IngredientsOperation Then
            ShowIngredientsDialog() ' Open popup, update block properties, then redraw
            propGrid.Visible = False
        ElseIf unit.Operation = ProductsOperation Then
            ShowProductDialog() ' Open popup, update block properties, then redraw
            propGrid.Visible = False
        Else
            ' Show property grid
            propGrid.Visible = True
            propGrid.SelectedObject = unit
            ' The splitter is moved through BeginInvoke, after the grid has taken the new object,
            ' using VerticalSpacing as the label width.
            propGrid.BeginInvoke(
            New Action(
                Sub()
                    ResizePropertyGridColumns(propGrid, VerticalSpacing)
                End Sub))
        End If

        UpdateToolbarState() ' Reflect actual block status in DIAGRAM

    End Sub

    ''' <summary>
    ''' Returns the first block whose operation matches, ignoring case, or -1 when none does.
    ''' </summary>
    Private Function FindBlockIndexByOperation(op As String) As Integer
        For i As Integer = 0 To blocks.Count - 1
            Dim pb As PictureBox = blocks(i)
            Dim unit As UnitProps = TryCast(pb.Tag, UnitProps)
            If unit IsNot Nothing AndAlso String.Equals(unit.Operation, op, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Builds a tagged, clickable block with its icon but adds it neither to the canvas nor to
    ''' blocks; the caller places it and renumbers the steps.
    ''' </summary>
    Private Function CreateBlock(operation As String, stepNumber As Integer) As PictureBox
        ' Prepare a new PictureBox and tag it with UnitProps
        Dim pb As New PictureBox With {
        .Size = New Size(BlockWidth, 80),
        .BackColor = Color.LightBlue,
        .BorderStyle = BorderStyle.FixedSingle,
        .SizeMode = PictureBoxSizeMode.Zoom,
        .Cursor = Cursors.Hand,
        .Image = LoadIcon(operation)
    }
        Dim unit As New UnitProps(operation, stepNumber)
        pb.Tag = unit
        AddHandler pb.Click, AddressOf Block_Click
        AddHandler pb.Paint, AddressOf Block_Paint
        Return pb
    End Function


End Class
