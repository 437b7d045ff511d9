' Builds a two-column P&L grid from GlobalVariables.CategoryExpenses and draws a Sankey-style flow
' diagram on pnlSankey from that grid's text. The grid has two layouts. The summary layout lists
' Revenue, the non-zero cost categories and Operation Profit. The category layout lists each
' category as a header row followed by indented block/operation rows. The Paint handler parses the
' formatted currency cells back into numbers, so it depends on the summary layout: revenue in row
' 0, profit in the last row and cost lines in between. Clicking a category header charts its block
' buckets in crtCategory, and the export buttons send the grid plus the panel or chart out. The
' palette brushes are shared by buckets, right-hand boxes and ribbons so each flow carries its
' bucket's colour.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmAnalyzePnL

#Region "P&L statment"
    ' Palette
    Private ReadOnly COGSBrush As New SolidBrush(Color.FromArgb(90, 76, 175, 80))    ' green
    Private ReadOnly OPEXBrush As New SolidBrush(Color.FromArgb(90, 255, 159, 28))   ' yellow
    Private ReadOnly DEPBrush As New SolidBrush(Color.FromArgb(90, 220, 38, 38))   ' red (semi)
    Private ReadOnly PROFBrush As New SolidBrush(Color.FromArgb(90, 59, 130, 246))   ' blue
    Private ReadOnly LOSSBrush As New SolidBrush(Color.FromArgb(90, 180, 30, 30))   ' red
    ''' <summary>
    ''' Passed to every DrawRibbon call to edge the ribbons; bucket and box rectangles are outlined
    ''' with Pens.Black instead.
    ''' </summary>
    Private ReadOnly OutlinePen As New Pen(Color.FromArgb(140, 60, 60, 60), 1.2F)     ' charcoal at 55%
    ''' <summary>
    ''' Single-precision point used by the Bezier helpers; as a Structure it is passed by value into
    ''' each helper.
    ''' </summary>
    Private Structure P2
        Public X As Single
        Public Y As Single
        Public Sub New(x As Single, y As Single)
            Me.X = x : Me.Y = y
        End Sub
    End Structure
    ''' <summary>
    ''' One positive cost row parsed from the grid during painting; Rect is filled when the right
    ''' column is laid out and read later by DrawCap to aim each ribbon at its box.
    ''' </summary>
    Private Class ExpenseLine
        Public Name As String = ""
        Public Value As Double = 0.0
        ''' <summary>
        ''' Set by MapCategory; the paint handler's Select Case blocks handle only these three exact
        ''' strings.
        ''' </summary>
        Public Category As String = "OPEX"            ' "COGS" | "OPEX" | "Depreciation"
        Public Rect As Rectangle
    End Class

    ''' <summary>
    ''' Sorting is disabled so the row order stays as built, because the paint handler finds revenue
    ''' at row 0 and profit at the last row.
    ''' </summary>
    Private Sub frmAnalyzePnL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each col As DataGridViewColumn In dgvPnLInfo.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        RefreshPnLGridSimple()
    End Sub
    ''' <summary>
    ''' Produces the summary layout: Revenue first, then non-zero cost categories by descending
    ''' total, then Operation Profit = revenue minus the sum of those totals. If the dictionary is
    ''' Nothing it returns before touching the grid, leaving any earlier rows in place.
    ''' </summary>
    Private Sub RefreshPnLGridSimple()
        If GlobalVariables.CategoryExpenses Is Nothing Then Exit Sub

        With dgvPnLInfo
            ' 0) Ensure exactly two columns
            If .Columns.Count < 2 Then
                .Columns.Clear()
                .Columns.Add("colItem", "Item")
                .Columns.Add("colAmt", "Amount ($)")
                .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                For Each col As DataGridViewColumn In dgvPnLInfo.Columns
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End If
            ' Revenue looks up the "Revenue" key with the dictionary's own comparer, while the
            ' cost query drops that name case-insensitively; both skip null items and any item
            ' whose description contains "(Products)".
            .Rows.Clear()

            ' 1) Total Revenue (exclude product‐sale lines)
            Dim totalRevenue As Double =
            If(GlobalVariables.CategoryExpenses.ContainsKey("Revenue"),
               GlobalVariables.CategoryExpenses("Revenue").
                   Where(Function(e) e IsNot Nothing AndAlso
                                   (e.Description Is Nothing OrElse Not e.Description.Contains("(Products)"))).
                   Sum(Function(e) e.Amount),
               0.0)

            ' 2) Other cost totals by category (exclude Revenue and skip zero sums)
            Dim categoryTotals = GlobalVariables.CategoryExpenses.
                         Select(Function(kv) New With {kv, .nm = kv.Key}).
                         Where(Function(a) a.nm IsNot Nothing AndAlso Not a.nm.Equals("Revenue", StringComparison.OrdinalIgnoreCase)).
                         Select(Function(a) New With {a,
                                                      .tot = a.kv.Value.
                                                               Where(Function(e) e IsNot Nothing AndAlso
                                                                               (e.Description Is Nothing OrElse Not e.Description.Contains("(Products)"))).
                                                               Sum(Function(e) e.Amount)}).
                         Where(Function(a) a.tot <> 0.0).
                         OrderByDescending(Function(a) a.tot).
                         Select(Function(a) New With {.Name = a.a.nm, .Total = a.tot}).
                         ToList()

            ' 3) Total costs and net profit
            Dim totalCosts As Double = categoryTotals.Sum(Function(x) x.Total)
            ' Example: revenue 1000 with categories totalling 600 and 250 gives totalCosts 850 and
            ' netProfit 150. A category with a negative total lowers costs and raises profit.
            Dim netProfit As Double = totalRevenue - totalCosts

            ' 4) Add Total Revenue row
            .Rows.Add("Revenue", totalRevenue.ToString("$#,##0"))
            ' Row 0 exists here because the rows were cleared just before the Revenue row was
            ' added.
            .Rows(0).DefaultCellStyle.Font = New Font(.Font, FontStyle.Bold)
            .Rows(0).DefaultCellStyle.ForeColor = Color.DarkGreen

            ' 5) Add category total rows (all non-zero)
            For Each catTotal In categoryTotals
                ' "$#,##0" rounds to whole dollars, so 1234.6 shows as "$1,235", and a negative
                ' total shows as "-$850". The paint handler later reads these rounded strings, not
                ' the raw sums.
                .Rows.Add(catTotal.Name, catTotal.Total.ToString("$#,##0"))
            Next

            ' 6) Add Net Profit row (always retained)
            Dim idx As Integer = .Rows.Add("Operation Profit", netProfit.ToString("$#,##0"))
            ' Rows.Add returns the new row's index; this row must stay last because the paint
            ' handler reads profit from the final row.
            .Rows(idx).DefaultCellStyle.Font = New Font(.Font, FontStyle.Bold)
            .Rows(idx).DefaultCellStyle.ForeColor = Color.DarkGreen
        End With
    End Sub


    ''' <summary>
    ''' Reverses the grid formatting by stripping "$" and "," before parsing, so "$1,235" gives 1235
    ''' and "-$850" gives -850. Nothing or unparseable text gives 0, which the paint handler's
    ''' positive-value checks then skip.
    ''' </summary>
    Private Function ParseCurrency(val As Object) As Double
        If val Is Nothing Then Return 0.0
        Dim d As Double
        If Double.TryParse(val.ToString().Replace("$", "").Replace(",", "").Trim(), d) Then
            Return d
        Else
            Return 0.0
        End If
    End Function

    ''' <summary>
    ''' Draws a gray cubic curve from the middle of src's right edge to the middle of dst's left
    ''' edge. Both control points sit at the horizontal midpoint, so the curve leaves and arrives
    ''' horizontally. Pen width is frac*20 with a floor of 2 px, so frac 0.5 gives 10 px.
    ''' </summary>
    Private Sub DrawFlow(g As Graphics, src As Rectangle, dst As Rectangle, frac As Double)
        Dim yMid1 As Integer = src.Top + (src.Height \ 2)
        Dim yMid2 As Integer = dst.Top + (dst.Height \ 2)
        Dim cx = (src.Right + dst.Left) \ 2

        Using path As New Drawing2D.GraphicsPath()
            path.AddBezier(src.Right, yMid1, cx, yMid1, cx, yMid2, dst.Left, yMid2)
            Using p As New Pen(Color.Gray, Math.Max(2, CInt(frac * 20))) With {.EndCap = Drawing2D.LineCap.Round}
                g.DrawPath(p, path)
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Linear interpolation: t=0 gives a and t=1 gives b; for example, a=40, b=10, t=0.25 gives
    ''' 32.5.
    ''' </summary>
    Private Function Lerp(a As Single, b As Single, t As Single) As Single
        Return a + (b - a) * t
    End Function

    ''' <summary>
    ''' Cubic Bezier in Bernstein form: t=0 returns p0, t=1 returns p3, and at t=0.5 the weights are
    ''' 1/8, 3/8, 3/8, 1/8.
    ''' </summary>
    Private Function Bez(p0 As P2, p1 As P2, p2 As P2, p3 As P2, t As Single) As P2
        Dim u = 1 - t
        Dim x = u * u * u * p0.X + 3 * u * u * t * p1.X + 3 * u * t * t * p2.X + t * t * t * p3.X
        Dim y = u * u * u * p0.Y + 3 * u * u * t * p1.Y + 3 * u * t * t * p2.Y + t * t * t * p3.Y
        Return New P2(x, y)
    End Function

    ''' <summary>
    ''' Derivative of Bez. At t=0 it equals 3*(p1-p0), so a control point level with its endpoint
    ''' makes the curve horizontal there.
    ''' </summary>
    Private Function BezTangent(p0 As P2, p1 As P2, p2 As P2, p3 As P2, t As Single) As P2
        Dim u = 1 - t
        Dim x = 3 * u * u * (p1.X - p0.X) + 6 * u * t * (p2.X - p1.X) + 3 * t * t * (p3.X - p2.X)
        Dim y = 3 * u * u * (p1.Y - p0.Y) + 6 * u * t * (p2.Y - p1.Y) + 3 * t * t * (p3.Y - p2.Y)
        Return New P2(x, y)
    End Function

    ''' <summary>
    ''' Vectors shorter than 0.0001 return (0,0) instead of dividing by a near-zero length; the
    ''' ribbon then collapses to its centreline at that sample.
    ''' </summary>
    Private Function Normalize(v As P2) As P2
        Dim len = Math.Sqrt(v.X * v.X + v.Y * v.Y)
        If len < 0.0001 Then Return New P2(0, 0)
        Return New P2(v.X / CSng(len), v.Y / CSng(len))
    End Function

    ' Draw a smooth ribbon from (src box) to (dst box) with width morphing.
    ' Control points are chosen for a pleasant S-curve.
    Private Sub DrawRibbon(g As Graphics, p0 As P2, p1 As P2, p2 As P2, p3 As P2,
                       w0 As Single, w1 As Single, fill As Brush, outline As Pen,
                       Optional samples As Integer = 32)

        ' At least six segments are used so the outline stays smooth even if a caller passes
        ' fewer.
        If samples < 6 Then samples = 6

        ' Capacity is samples+1 because the loop below runs from 0 to samples inclusive.
        Dim topPts As New List(Of PointF)(samples + 1)
        Dim botPts As New List(Of PointF)(samples + 1)

        For i = 0 To samples
            ' VB's "/" divides as floating point even for integers, so i=9 with samples=36 gives
            ' t=0.25.
            Dim t As Single = i / samples
            ' center point and width at t
            Dim c = Bez(p0, p1, p2, p3, t)
            ' Half-width, because the centre is offset both ways; width morphs linearly from w0 at
            ' the source to w1 at the destination.
            Dim w = Lerp(w0, w1, t) / 2.0F
            ' normal (perpendicular to tangent)
            Dim tan = BezTangent(p0, p1, p2, p3, t)
            ' Swapping the components and negating one rotates the tangent by 90°, giving the
            ' direction in which the two edges are offset.
            Dim normal = Normalize(New P2(-tan.Y, tan.X)) ' rotate tangent +90°
            ' offset
            topPts.Add(New PointF(c.X + normal.X * w, c.Y + normal.Y * w))
            botPts.Add(New PointF(c.X - normal.X * w, c.Y - normal.Y * w))
        Next

        ' Build closed polygon: top forward + bottom reversed
        botPts.Reverse()
        Dim poly = New List(Of PointF)(topPts.Count + botPts.Count)
        poly.AddRange(topPts) : poly.AddRange(botPts)

        g.FillPolygon(fill, poly.ToArray())
        ' The same point array is used for fill and outline, and the outline is skipped when no
        ' pen is given.
        If outline IsNot Nothing Then g.DrawPolygon(outline, poly.ToArray())
    End Sub

    ' Map a P&L line name to a Sankey category
    Private Function MapCategory(lineName As String) As String
        ' Blank names default to OPEX. COGS keywords are checked before depreciation keywords, so
        ' a name matching both becomes COGS. Matching is by substring on the lower-cased name, so
        ' "handling" contains "dl" and maps to COGS.
        If String.IsNullOrWhiteSpace(lineName) Then Return "OPEX"
        Dim n = lineName.ToLowerInvariant()

        ' Tweak keywords to fit your workbook labels
        Dim cogsKeys() As String = {"ingredient", "raw", "pack", "material", "direct labor", "factory labor", "dl", "yield", "scrap"}
        For Each k In cogsKeys
            If n.Contains(k) Then Return "COGS"
        Next
        ' Catches a line named exactly "cogs", which none of the keywords above contains.
        If n = "cogs" Then Return "COGS"

        Dim depKeys() As String = {"depreciation", "amort"}
        For Each k In depKeys
            If n.Contains(k) Then Return "Depreciation"
        Next

        ' Any name matching no keyword falls into OPEX.
        Return "OPEX"
    End Function

    ''' <summary>
    ''' DoubleBuffered is a protected Control property, so it is set through reflection to reduce
    ''' flicker when the panel repaints.
    ''' </summary>
    Private Sub EnableDoubleBuffer(pnl As Panel)
        Dim prop = pnl.GetType().GetProperty("DoubleBuffered",
                       Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If prop IsNot Nothing Then prop.SetValue(pnl, True, Nothing)
    End Sub

    Private Sub pnlSankey_Paint(sender As Object, e As PaintEventArgs) Handles pnlSankey.Paint
        Dim g = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        g.CompositingQuality = CompositingQuality.HighQuality

        ' --- Pull total revenue from row 0, profit/loss from last row ---
        If dgvPnLInfo.Rows.Count < 3 Then Exit Sub
        ' At least three rows are needed (Revenue, one cost line, profit). Revenue must also parse
        ' as positive, because every height below is divided by it.
        Dim totalRevenue As Double = ParseCurrency(dgvPnLInfo.Rows(0).Cells(1).Value)
        If totalRevenue <= 0 Then Exit Sub
        ' Profit comes from the last row, so the summary layout's row order is required.
        Dim profitRowIdx As Integer = dgvPnLInfo.Rows.Count - 1
        Dim netProfit As Double = ParseCurrency(dgvPnLInfo.Rows(profitRowIdx).Cells(1).Value)

        ' --- Parse rows between Revenue and Profit/Loss (exclusive), skipping blanks
        Dim items As New List(Of ExpenseLine)
        ' Only rows strictly between Revenue and the profit row are read. Rows with zero or
        ' negative amounts are skipped, though their effect on profit remains.
        For i = 1 To profitRowIdx - 1
            Dim rawName = If(dgvPnLInfo.Rows(i).Cells(0).Value, "").ToString()
            Dim amt As Double = ParseCurrency(dgvPnLInfo.Rows(i).Cells(1).Value)
            If amt > 0 AndAlso rawName.Trim().Length > 0 Then
                ' Skip zero or blank-amount lines
                Dim el = New ExpenseLine With {
                .Name = rawName,
                .Value = amt,
                .Category = MapCategory(rawName)
            }
                items.Add(el)
            End If
        Next
        ' With no positive cost rows the handler exits before drawing anything.
        If items.Count = 0 Then Exit Sub

        ' --- Layout constants ---
        Dim topPad As Integer = 32
        Const bottomPad = 32
        ' Example: a panel 500 px high gives usableH 468; minus topPad gives 436, and times 0.8
        ' gives barH 349. The Max(20, …) floor applies before scaling, so barH is never below 16.
        Dim usableH As Integer = pnlSankey.Height - bottomPad
        Const LAYOUT_BAR_VH = 0.8
        Dim barH As Integer = CInt(Math.Max(20, usableH - topPad) * LAYOUT_BAR_VH)   ' thickness of buckets/revenue bar
        Dim barW As Integer = 28                      ' width of revenue bar
        Dim bucketW As Integer = 24                   ' width of middle buckets
        Dim expLineW As Integer = 26                  ' width of right splits
        Dim expGap As Integer = 40                    ' vertical spacing between bucket groups
        ' Buckets sit at 45% of the panel width; line boxes start 220 px from the right edge,
        ' leaving room for their labels.
        Dim leftX As Integer = CInt(pnlSankey.Width * 0.45)     ' bucket column x
        Dim rightX As Integer = pnlSankey.Width - 220            ' right splits x
        Dim verticalCenterShift As Integer = 80 ' positive moves down

        ' --- Revenue bar ---
        Dim revenueY As Integer = topPad
        ' The bar is shifted down by verticalCenterShift (80 px, so top 112 when topPad is 32),
        ' while its label is drawn at revenueY+20 above it.
        Dim revBar = New Rectangle(40, revenueY + verticalCenterShift, barW, barH)
        g.FillRectangle(Brushes.LightGreen, revBar)
        g.DrawRectangle(Pens.Black, revBar)
        g.DrawString($"Revenue {totalRevenue:C0}", Font, Brushes.Green, 40 - 6, revenueY + 20)

        ' --- Fixed 3 buckets from "all Cost" ---
        Dim cogsVal As Double = 0.0
        Dim opexVal As Double = 0.0
        Dim depVal As Double = 0.0
        ' Sums item values per category; only the three exact category strings are counted.
        For Each ex In items
            Select Case ex.Category
                Case "COGS" : cogsVal += ex.Value
                Case "OPEX" : opexVal += ex.Value
                Case "Depreciation" : depVal += ex.Value
            End Select
        Next

        ' ----------------- Middle buckets (proportional to value) -----------------
        Dim minMidH As Integer = 6
        ' Bucket heights scale against revenue, not total cost, with a 6 px floor so an empty
        ' category still shows. Example: barH 349 with COGS 300 of revenue 1000 gives CInt(104.7)
        ' = 105.
        Dim cogsH As Integer = Math.Max(minMidH, CInt(barH * (cogsVal / totalRevenue)))
        Dim opexH As Integer = Math.Max(minMidH, CInt(barH * (opexVal / totalRevenue)))
        Dim depH As Integer = Math.Max(minMidH, CInt(barH * (depVal / totalRevenue)))
        Dim profitVal As Double = If(netProfit > 0, netProfit, 0.0)
        Dim lossVal As Double = If(netProfit < 0, -netProfit, 0.0)
        ' Profit and loss heights are 0 when there is none, and at most one of them can be
        ' positive because netProfit has a single sign.
        Dim profitH As Integer = If(profitVal > 0, Math.Max(minMidH, CInt(barH * (profitVal / totalRevenue))), 0)
        Dim lossH As Integer = If(lossVal > 0, Math.Max(minMidH, CInt(barH * (lossVal / totalRevenue))), 0)

        ' Vertical stacking for buckets
        Dim y As Integer = revenueY

        ' --- Compute bucket rectangles ---
        Dim cogsRect As New Rectangle(leftX, y, bucketW, cogsH)
        ' Buckets start at revenueY (no 80 px shift) and stack downward with 40 px gaps in the
        ' order COGS, OPEX, Depreciation, then Profit or Loss.
        y += cogsH + expGap
        Dim opexRect As New Rectangle(leftX, y, bucketW, opexH)
        y += opexH + expGap
        Dim depRect As New Rectangle(leftX, y, bucketW, depH)
        y += depH + expGap
        ' Rectangle.Empty marks an absent profit or loss bucket; later steps test IsEmpty before
        ' drawing it or a ribbon into it.
        Dim profitRect As Rectangle = Rectangle.Empty
        Dim lossRect As Rectangle = Rectangle.Empty
        If profitH > 0 Then
            profitRect = New Rectangle(leftX, y, bucketW, profitH)
            y += profitH + expGap
        ElseIf lossH > 0 Then
            lossRect = New Rectangle(leftX, y, bucketW, lossH)
            y += lossH + expGap
        End If

        ' Draw buckets
        g.FillRectangle(COGSBrush, cogsRect) : g.DrawRectangle(Pens.Black, cogsRect)
        g.FillRectangle(OPEXBrush, opexRect) : g.DrawRectangle(Pens.Black, opexRect)
        g.FillRectangle(DEPBrush, depRect) : g.DrawRectangle(Pens.Black, depRect)
        ' Only one of profit or loss is labelled, next to its bucket's vertical centre; the loss
        ' amount is negated to display as positive.
        If Not profitRect.IsEmpty Then
            g.FillRectangle(PROFBrush, profitRect) : g.DrawRectangle(Pens.Black, profitRect)
            g.DrawString($"Profit {netProfit:C0}", Font, Brushes.Black,
        profitRect.Right + 6, profitRect.Top + profitRect.Height \ 2 - 8)
        ElseIf Not lossRect.IsEmpty Then
            g.FillRectangle(LOSSBrush, lossRect) : g.DrawRectangle(Pens.Black, lossRect)
            g.DrawString($"Loss {-netProfit:C0}", Font, Brushes.Black,
        lossRect.Right + 6, lossRect.Top + lossRect.Height \ 2 - 8)
        End If

        ' Bucket captions
        g.DrawString($"COGS {cogsVal:C0}", Font, Brushes.Black, cogsRect.Right + 6, cogsRect.Top + cogsRect.Height \ 2 - 8)
        ' Labels are offset 6 px right of the bucket and about 8 px up from its centre to sit
        ' roughly centred on the text line.
        g.DrawString($"OPEX {opexVal:C0}", Font, Brushes.Black, opexRect.Right + 6, opexRect.Top + opexRect.Height \ 2 - 8)
        g.DrawString($"Depreciation {depVal:C0}", Font, Brushes.Black, depRect.Right + 6, depRect.Top + depRect.Height \ 2 - 8)

        ' ----------------- Right expense splits (from raw rows), sorted by value -----------------
        ' Sort sub-lines by value descending
        items.Sort(Function(a, b) b.Value.CompareTo(a.Value))
        ' Right-hand boxes start at topPad, in descending value order after the sort above, with 8
        ' px between boxes.
        Dim expStep As Integer = 8
        Dim cursorY As Integer = topPad

        ' Stack sub-lines at right, in sorted order, accumulating rects
        For Each el In items
            ' Height scales against revenue with a 4 px floor. Example: barH 349, value 50,
            ' revenue 1000 gives CInt(17.45) = 17.
            Dim h = Math.Max(4, CInt(barH * (el.Value / totalRevenue)))
            ' The rectangle is stored on the item because DrawCap later targets each box's centre
            ' and height.
            el.Rect = New Rectangle(rightX, cursorY, expLineW, h)
            cursorY += h + expStep
        Next

        ' Draw right-side rectangles with the same fill as their parent bucket
        For Each el In items
            ' Each box reuses its bucket's brush so the colour ties it to its parent category.
            Select Case el.Category
                Case "COGS" : g.FillRectangle(COGSBrush, el.Rect)
                Case "OPEX" : g.FillRectangle(OPEXBrush, el.Rect)
                Case "Depreciation" : g.FillRectangle(DEPBrush, el.Rect)
            End Select
            g.DrawRectangle(Pens.Black, el.Rect)
            g.DrawString($"{el.Name} {el.Value:C0}", Font, Brushes.Black, el.Rect.Right + 6, el.Rect.Top + el.Rect.Height \ 2 - 8)
        Next

        ' Ribbons start at the right edge of the revenue bar
        Dim startRevX As Single = revBar.Right
        ' Half the horizontal distance from the bar to the buckets; it offsets both control points
        ' so each ribbon leaves the bar and meets its bucket horizontally.
        Dim gap As Integer = (leftX - revBar.Right) \ 2
        ' Stack the ribbons downward from the top of the revenue bar
        Dim startY As Single = revBar.Top
        ' Build the order of ribbons to draw: COGS, OPEX, Depreciation, then Profit/Loss if applicable
        Dim ribbonOrder As New List(Of String)
        ' Ribbons are drawn only for positive totals, in the same order the buckets are stacked,
        ' so the ribbon starts on the bar descend in bucket order.
        If cogsVal > 0 Then ribbonOrder.Add("COGS")
        If opexVal > 0 Then ribbonOrder.Add("OPEX")
        If depVal > 0 Then ribbonOrder.Add("Depreciation")
        If netProfit > 0 AndAlso profitH > 0 Then ribbonOrder.Add("Profit")
        If netProfit < 0 AndAlso lossH > 0 Then ribbonOrder.Add("Loss")
        ' Draw each ribbon
        For Each cat In ribbonOrder
            ' Each ribbon's target rectangle, value and brush are chosen from its category name.
            Dim dest As Rectangle
            Dim value As Double
            Dim fillBrush As Brush
            Select Case cat
                Case "COGS" : dest = cogsRect : value = cogsVal : fillBrush = COGSBrush
                Case "OPEX" : dest = opexRect : value = opexVal : fillBrush = OPEXBrush
                Case "Depreciation" : dest = depRect : value = depVal : fillBrush = DEPBrush
                Case "Profit" : dest = profitRect : value = netProfit : fillBrush = PROFBrush
                Case "Loss" : dest = lossRect : value = -netProfit : fillBrush = LOSSBrush
                ' Unknown names are skipped; the list above only ever holds the five handled
                ' names.
                Case Else : Continue For
            End Select
            ' Skip ribbons with empty destination or zero value
            If dest.IsEmpty OrElse value <= 0 Then Continue For

            ' The ribbon's thickness at the bar is its share of revenue times the bar height.
            ' Example: 300 of 1000 on a 349 px bar gives 104.7.
            Dim hFrac As Single = CSng(value / totalRevenue) * revBar.Height
            Dim sy As Single = startY
            Dim midY As Single = sy + hFrac / 2.0F
            ' startY advances by this ribbon's thickness, so the next ribbon starts where this one
            ' ends.
            startY = sy + hFrac

            Dim ep0 As New P2(startRevX, midY)
            ' Vertical midpoint of target bucket
            Dim ep1 As New P2(dest.Left, dest.Top + dest.Height / 2.0F)
            Dim cp0 As New P2(ep0.X + gap, ep0.Y)
            Dim cp1 As New P2(ep1.X - gap, ep1.Y)
            ' Width morphs from the bar share (hFrac) to the full bucket height, which can differ
            ' where the bucket's 6 px floor applied.
            DrawRibbon(g, ep0, cp0, cp1, ep1, hFrac, dest.Height, fillBrush, OutlinePen, 36)
        Next
        ' Half the gap between a bucket's right edge and the right-hand boxes, used as the
        ' control-point offset for the bucket-to-box ribbons.
        Dim capH As Integer = (rightX - (leftX + bucketW)) \ 2
        ' Splits one bucket into bands in proportion to each line's share of that category and
        ' draws one ribbon from each band to the line's box. It depends on el.Rect having been set
        ' by the layout loop above.
        Dim DrawCap As Action(Of Rectangle, String, Brush) =
                      Sub(bucket As Rectangle, cat As String, b As Brush)
                          If bucket.IsEmpty Then Exit Sub
                          ' Build the same “sorted + stacked” bands the right boxes use
                          Dim bands As New List(Of ExpenseLine)
                          Dim sumCat As Double = 0
                          For Each el In items
                              If el.Category = cat Then
                                  bands.Add(el)
                                  sumCat += el.Value
                              End If
                          Next
                          ' Nothing is drawn when the bucket has no positive lines, avoiding a
                          ' division by zero in bandFrac.
                          If sumCat <= 0 OrElse bands.Count = 0 Then Exit Sub
                          ' Sort the bands exactly as we did for listing (largest->smallest)
                          bands.Sort(Function(a, b2) b2.Value.CompareTo(a.Value))
                          ' Walk the band heights across the bucket and draw one wedge per band
                          Dim accH As Single = bucket.Top
                          ' Bands fill the bucket's drawn height top to bottom in the same
                          ' descending order as the boxes. Example: bucket height 105 with lines
                          ' of 200 and 100 (sumCat 300) gives bands of 70 and 35.
                          For Each band In bands
                              Dim bandFrac As Single = CSng(band.Value / sumCat) * bucket.Height
                              ' midpoint of this band within the bucket
                              Dim midY As Single = accH + bandFrac / 2.0F
                              accH += bandFrac
                              ' end point is the center of the matching right rect
                              Dim p0 As New P2(bucket.Right, midY)
                              ' The end point is the middle of the box's left edge, and the ribbon
                              ' width tapers to the box height.
                              Dim p1 As New P2(band.Rect.Left, band.Rect.Top + band.Rect.Height / 2.0F)
                              Dim p2 As New P2(p0.X + capH, p0.Y)
                              Dim p3 As New P2(p1.X - capH, p1.Y)
                              DrawRibbon(g, p0, p2, p3, p1, bandFrac, band.Rect.Height, b, OutlinePen, 32)
                          Next
                      End Sub
        ' Called after the buckets and boxes are drawn, so these ribbons are painted over them.
        DrawCap(cogsRect, "COGS", COGSBrush)
        DrawCap(opexRect, "OPEX", OPEXBrush)
        DrawCap(depRect, "Depreciation", DEPBrush)
    End Sub

    ''' <summary>
    ''' Checked shows the summary grid and hides the chart; unchecked shows the category grid and
    ''' reveals the chart. The event fires on both checking and unchecking.
    ''' </summary>
    Private Sub rdbAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdbAll.CheckedChanged
        If rdbAll.Checked Then
            crtCategory.Visible = False
            RefreshPnLGridSimple()
        Else
            PopulatePnLByCategory_WithInlineTotals()
            crtCategory.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Produces the category layout: for each category, a bold gray header row with its total, then
    ''' indented rows per block/operation sorted by block number. It skips Revenue and names
    ''' beginning with "Total" or "Gross".
    ''' </summary>
    Private Sub PopulatePnLByCategory_WithInlineTotals()
        ' 0) Ensure two columns: Category | Amount
        With dgvPnLInfo
            If .Columns.Count < 2 Then
                .Columns.Clear()
                .Columns.Add("colLeft", "Category")
                .Columns.Add("colAmt", "Amount")
                .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            Else
                ' Existing columns are kept and only their headers are renamed.
                .Columns(0).HeaderText = "Category"
                .Columns(1).HeaderText = "Amount ($)"
            End If
        End With

        For Each col As DataGridViewColumn In dgvPnLInfo.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' 1) Clear grid
        dgvPnLInfo.Rows.Clear()     ' leave columns as-is

        ' 2) Guard: no data
        If GlobalVariables.CategoryExpenses Is Nothing OrElse
       GlobalVariables.CategoryExpenses.Count = 0 Then
            ' Rows were already cleared above, so the grid is left empty when there is no data.
            Exit Sub
        End If

        ' 2) Local currency formatter
        Dim fmt = Function(ByVal v As Double) v.ToString("$#,##0")

        ' 3) Loop categories
        For Each kvp As KeyValuePair(Of String, List(Of ExpenseItem)) In GlobalVariables.CategoryExpenses
            ' Each category's items are bucketed separately, so buckets never mix across
            ' categories.
            Dim categoryName As String = kvp.Key
            If String.IsNullOrWhiteSpace(categoryName) Then Continue For
            If categoryName.Equals("Revenue", StringComparison.OrdinalIgnoreCase) Then Continue For
            If categoryName.StartsWith("Total", StringComparison.OrdinalIgnoreCase) Then Continue For
            If categoryName.StartsWith("Gross", StringComparison.OrdinalIgnoreCase) Then Continue For

            Dim items As List(Of ExpenseItem) = kvp.Value
            If items Is Nothing OrElse items.Count = 0 Then Continue For

            ' Group by: "Block <n>" or with op "Block <n> (<op>)"
            Dim buckets As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
            ' Maps each bucket name to its block number; items without a block use
            ' Integer.MaxValue so "General" sorts last.
            Dim blockOrder As New Dictionary(Of String, Integer)  ' bucket -> sort key (block number)

            For Each it In items
                If it Is Nothing Then Continue For
                ' Product-sale lines are excluded here just as in the summary totals.
                If Not String.IsNullOrEmpty(it.Description) AndAlso it.Description.Contains("(Products)") Then Continue For

                Dim bucketName As String
                Dim sortKey As Integer
                ' Example: BlockNumber 3 with Operation " Mixing " gives "Block 3 (Mixing)"; a
                ' blank operation gives "Block 3".
                If it.BlockNumber.HasValue Then
                    Dim bnum As Integer = it.BlockNumber.Value
                    Dim op As String = If(it.Operation, "").Trim()
                    If op <> "" Then
                        bucketName = $"Block {bnum} ({op})"
                    Else
                        bucketName = $"Block {bnum}"
                    End If
                    sortKey = bnum
                Else
                    bucketName = "General"
                    sortKey = Integer.MaxValue
                End If

                ' Both dictionaries are written only when a bucket is first seen, with the same
                ' spelling. The later blockOrder(k) lookup therefore finds every key, even though
                ' only buckets ignores case.
                If Not buckets.ContainsKey(bucketName) Then
                    buckets(bucketName) = 0.0
                    blockOrder(bucketName) = sortKey
                End If
                buckets(bucketName) += it.Amount
            Next

            ' A category whose items were all Nothing or product lines adds no rows.
            If buckets.Count = 0 Then Continue For

            ' Category total
            Dim categoryTotal As Double = 0
            ' The header total is the sum of its buckets, so it already excludes product lines.
            For Each v In buckets.Values : categoryTotal += v : Next

            ' Add category header row
            Dim headerIdx = dgvPnLInfo.Rows.Add(categoryName, fmt(categoryTotal))
            ' The gray background and bold font set headers apart from the indented block rows.
            With dgvPnLInfo.Rows(headerIdx).DefaultCellStyle
                .BackColor = Color.LightGray
                .Font = New Font(dgvPnLInfo.Font, FontStyle.Bold)
            End With

            ' Add sub rows (blocks), sorted by block number ascending
            Dim orderedBuckets = buckets.Keys.OrderBy(Function(k) blockOrder(k)).ToList()
            For Each b In orderedBuckets
                ' The three leading spaces indent sub-rows; CellClick uses a leading space to
                ' ignore them.
                dgvPnLInfo.Rows.Add("   " & b, fmt(buckets(b)))
            Next
        Next
    End Sub

    ''' <summary>
    ''' A RowIndex of -1 is the column header, which is ignored.
    ''' </summary>
    Private Sub dgvPnLInfo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPnLInfo.CellClick
        If e.RowIndex >= 0 Then

            ' In the summary layout, names like "Revenue" also reach CreateCategoriesChart, which
            ' charts any name that is a dictionary key.
            Dim clickedValue As String = dgvPnLInfo.Rows(e.RowIndex).Cells(0).Value.ToString()

            ' Only indented block rows start with a space, so only category headers pass.
            If clickedValue.StartsWith(" ") Then Exit Sub

            CreateCategoriesChart(clickedValue)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the chart from scratch for one category, using the same block/operation buckets as
    ''' the grid but sorted by amount descending. Unknown or blank names leave the current chart
    ''' unchanged.
    ''' </summary>
    Private Sub CreateCategoriesChart(selectedCategory As String)

        If String.IsNullOrWhiteSpace(selectedCategory) Then Exit Sub
        If GlobalVariables.CategoryExpenses Is Nothing OrElse
       Not GlobalVariables.CategoryExpenses.ContainsKey(selectedCategory) Then Exit Sub

        ' A) Clear chart
        crtCategory.Series.Clear()
        crtCategory.ChartAreas.Clear()
        crtCategory.Titles.Clear()
        crtCategory.Legends.Clear()

        ' B) Axes
        Dim ca As New ChartArea("Main")
        ' Interval 1 on the category axis shows a label for every point.
        With ca
            .AxisY.Title = "Amount ($)"
            .AxisX.Title = "Unit Operation"
            .AxisY.LabelStyle.Format = "$#,##0"
            .AxisX.Interval = 1
            .AxisY.MajorGrid.LineColor = Color.LightGray
            .AxisX.MajorGrid.Enabled = False
        End With
        crtCategory.ChartAreas.Add(ca)

        ' C) Series (bars)
        Dim s As New Series("Expenses") With {.ChartType = SeriesChartType.Bar}
        ' Each bar shows its amount as a whole-dollar label.
        s.IsValueShownAsLabel = True
        s.LabelFormat = "$#,##0"
        s.Font = New Font("Segoe UI", 8, FontStyle.Bold)

        ' D) Build buckets by Block/Operation (skip "(Products)")
        Dim items As List(Of ExpenseItem) = GlobalVariables.CategoryExpenses(selectedCategory)
        Dim buckets As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
        ' Buckets follow the same naming and "(Products)" exclusion as
        ' PopulatePnLByCategory_WithInlineTotals, so bars match the grid's sub-rows.
        For Each it In items
            If it Is Nothing Then Continue For
            If Not String.IsNullOrEmpty(it.Description) AndAlso it.Description.Contains("(Products)") Then Continue For

            Dim bucketName As String
            If it.BlockNumber.HasValue Then
                Dim bnum As Integer = it.BlockNumber.Value
                Dim op As String = If(it.Operation, "").Trim()
                bucketName = If(op <> "", $"Block {bnum} ({op})", $"Block {bnum}")
            Else
                bucketName = "General"
            End If

            ' Amounts are summed into the bucket; names differing only in case share one bucket.
            If buckets.ContainsKey(bucketName) Then
                buckets(bucketName) += it.Amount
            Else
                buckets(bucketName) = it.Amount
            End If
        Next

        ' If no buckets, do nothing
        If buckets.Count = 0 Then Exit Sub

        ' Sort buckets by value (desc)
        Dim ordered = buckets.OrderByDescending(Function(kv) kv.Value).ToList()

        ' E) Add points: X = bucket name, Y = value
        Dim i As Integer = 1
        ' Points use sequential X values 1..n with AxisLabel set to the bucket name. A Bar chart
        ' draws horizontal bars, so these names run along the vertical axis.
        For Each kv In ordered
            Dim idx = s.Points.AddXY(i, kv.Value)
            s.Points(idx).AxisLabel = kv.Key
            s.Points(idx).Label = kv.Value.ToString("$#,##0")
            i += 1
        Next

        ' F) Add series and set chart title
        crtCategory.Series.Add(s)
        ' The title repeats the selected category so the chart can be identified after export.
        crtCategory.Titles.Add($"Expenses by Unit Operation for {selectedCategory}")

    End Sub

    ''' <summary>
    ''' Exports whichever grid layout is currently shown.
    ''' </summary>
    Private Sub ExportExcel_Click(sender As Object, e As EventArgs) Handles ToolStripExcelExport.Click
        OfficeConnection.ExportGridClosedXml(dgvPnLInfo, "Unit Operations Analysis", Nothing)
    End Sub

    Private Sub ExportPowerPoint_Click(sender As Object, e As EventArgs) Handles ToolStripPowerPointExport.Click

        ' The summary layout goes out with the Sankey panel, and the category layout with the
        ' chart.
        If rdbAll.Checked Then
            OfficeConnection.ExportToPowerPoint("PnL Analysis", dgvPnLInfo, Nothing, Nothing, pnlSankey)
        Else
            OfficeConnection.ExportToPowerPoint("Unit Operations Analysis", dgvPnLInfo, Nothing, crtCategory, Nothing)
        End If
    End Sub

#End Region

End Class
