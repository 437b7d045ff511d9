' A stand-in for the .NET Framework's chart control (System.Windows.Forms.DataVisualization.Charting),
' because Mono's is not implemented: there Chart.BeginInit, ChartAreas.Add, Series.Add,
' Points.AddXY and SaveImage throw NotImplementedException. It has the framework assembly's name
' and namespace but holds only the types and members this program's files use. It keeps what the
' code sets (chart areas and their axes, series and their points, titles, legends) and paints it
' simply: Bar series as horizontal bars, Column series as vertical bars, Line series as lines, with
' axis labels, value labels, titles and legend text. SaveImage writes the same painting as a PNG.
' Properties the program sets only for the framework's looks are kept as plain properties.
' App.vbproj builds against this assembly off Windows and against the framework one on Windows.

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Globalization

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        Bar
        Column
    End Enum

    Public Enum Docking
        Top
        Right
        Bottom
    End Enum

    Public Enum ChartDashStyle
        Solid
        Dot
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Milliseconds
    End Enum

    Public Enum GradientStyle
        None
        LeftRight
    End Enum

    Public Enum ChartImageFormat
        Png
    End Enum

    ''' <summary>An element of a chart that collections find by name.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>A list of named chart elements; changes repaint the chart that owns it.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Friend ReadOnly Owner As Chart

        Friend Sub New(owner As Chart)
            Me.Owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim i = IndexOf(name)
                If i < 0 Then Throw New ArgumentException($"A chart element with the name '{name}' could not be found in the '{Me.GetType().Name}'.")
                Return Items(i)
            End Get
        End Property

        Public Overloads Function IndexOf(name As String) As Integer
            For i = 0 To Count - 1
                If Items(i).Name = name Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Attach(item)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Attach(item)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Invalidate()
        End Sub

        Friend Overridable Sub Attach(item As T)
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Friend Overrides Sub Attach(item As Series)
            item.Owner = Owner
        End Sub
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(text As String) As Title
            Dim t As New Title(text)
            Add(t)
            Return t
        End Function
    End Class

    Public Class Title
        Inherits ChartNamedElement

        Public Property Text As String = ""
        Public Property Docking As Docking = Docking.Top
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Sub New(text As String, docking As Docking, font As Font, color As Color)
            Me.Text = text
            Me.Docking = docking
            Me.Font = font
            ForeColor = color
        End Sub
    End Class

    Public Class Legend
        Inherits ChartNamedElement

        Public Property Docking As Docking = Docking.Right
        Public Property Alignment As StringAlignment = StringAlignment.Near

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        ''' <summary>The scale is worked out at each painting, so there is nothing to do.</summary>
        Public Sub RecalculateAxesScale()
        End Sub
    End Class

    Public Class Axis
        Public Property Title As String = ""
        ''' <summary>NaN: worked out from the data.</summary>
        Public Property Minimum As Double = Double.NaN
        ''' <summary>NaN: worked out from the data.</summary>
        Public Property Maximum As Double = Double.NaN
        ''' <summary>0: worked out from the range.</summary>
        Public Property Interval As Double
        Public Property Crossing As Double = Double.NaN
        Public Property IsReversed As Boolean
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New TickMark()
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property Font As Font
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property IntervalOffsetType As DateTimeIntervalType
    End Class

    Public Class TickMark
        Inherits Grid
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Private ReadOnly _custom As New Dictionary(Of String, String)
        Friend Owner As Chart

        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property LegendText As String = ""
        Public Property Color As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public Property IsValueShownAsLabel As Boolean
        Public Property LabelFormat As String = ""
        Public Property Font As Font
        Public Property BackGradientStyle As GradientStyle
        Public ReadOnly Property Points As DataPointCollection

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        ''' <summary>A custom property such as "DrawSideBySide"; "" when not set.</summary>
        Default Public Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                Return If(_custom.TryGetValue(name, v), v, "")
            End Get
            Set(value As String)
                _custom(name) = value
            End Set
        End Property
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0.0}
        Public Property AxisLabel As String = ""
        Public Property Label As String = ""

        Public Sub New()
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub

        Public Sub SetValueXY(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Private ReadOnly _series As Series

        Friend Sub New(series As Series)
            _series = series
        End Sub

        ''' <summary>Adds a point and answers its index.</summary>
        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint(xValue, yValue))
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            _series.Owner?.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Owner?.Invalidate()
        End Sub
    End Class

    ''' <summary>The chart control: holds areas, series, titles and legends and paints them.</summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ' Colours for series that set none, in the order the series were added.
        Private Shared ReadOnly Palette As Color() = {
            Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.IndianRed, Color.MediumPurple,
            Color.Goldenrod, Color.Teal, Color.Gray}

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Titles As TitleCollection
        Public ReadOnly Property Legends As LegendCollection

        Public Sub New()
            ChartAreas = New ChartAreaCollection(Me)
            Series = New SeriesCollection(Me)
            Titles = New TitleCollection(Me)
            Legends = New LegendCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            Size = New Size(300, 300)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>Writes the chart as painted on screen, at the control's size, as a PNG.</summary>
        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Dim w = If(Width > 0, Width, 300)
            Dim h = If(Height > 0, Height, 300)
            Using bmp As New Bitmap(w, h)
                Using g = Graphics.FromImage(bmp)
                    Draw(g, New Rectangle(0, 0, w, h))
                End Using
                bmp.Save(imageFileName, ImageFormat.Png)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        Private Function SeriesColor(s As Series) As Color
            If Not s.Color.IsEmpty Then Return s.Color
            Return Palette(Math.Max(0, Series.IndexOf(s)) Mod Palette.Length)
        End Function

        Private Sub Draw(g As Graphics, bounds As Rectangle)
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            If bounds.Width < 20 OrElse bounds.Height < 20 Then Return
            Dim r As RectangleF = bounds
            r.Inflate(-6, -6)

            Using titleFont As New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold)
                For Each t In Titles
                    If String.IsNullOrEmpty(t.Text) Then Continue For
                    Dim f = If(t.Font, titleFont)
                    Dim h = g.MeasureString(t.Text, f, CInt(r.Width)).Height
                    Dim fmt As New StringFormat With {.Alignment = StringAlignment.Center}
                    Using b As New SolidBrush(t.ForeColor)
                        If t.Docking = Docking.Bottom Then
                            g.DrawString(t.Text, f, b, New RectangleF(r.Left, r.Bottom - h, r.Width, h), fmt)
                            r.Height -= h + 4
                        Else
                            g.DrawString(t.Text, f, b, New RectangleF(r.Left, r.Top, r.Width, h), fmt)
                            r.Y += h + 4 : r.Height -= h + 4
                        End If
                    End Using
                Next
            End Using

            If Legends.Count > 0 AndAlso Series.Count > 0 Then r = DrawLegend(g, r, Legends(0))

            If ChartAreas.Count > 0 AndAlso r.Width > 40 AndAlso r.Height > 40 Then DrawArea(g, r, ChartAreas(0))
        End Sub

        ''' <summary>Draws one entry per series (colour swatch and text) and answers the room left.</summary>
        Private Function DrawLegend(g As Graphics, r As RectangleF, legend As Legend) As RectangleF
            Dim entries = Series.Select(Function(s) (Text:=If(String.IsNullOrEmpty(s.LegendText), s.Name, s.LegendText), Color:=SeriesColor(s))).ToList()
            Dim lh = Font.GetHeight(g) + 4
            Dim widths = entries.Select(Function(e) g.MeasureString(e.Text, Font).Width + lh + 8).ToList()
            Dim drawEntry = Sub(i As Integer, x As Single, y As Single)
                                Using b As New SolidBrush(entries(i).Color)
                                    g.FillRectangle(b, x, y + 3, lh - 6, lh - 6)
                                End Using
                                g.DrawString(entries(i).Text, Font, Brushes.Black, x + lh, y + 2)
                            End Sub
            If legend.Docking = Docking.Top OrElse legend.Docking = Docking.Bottom Then
                Dim total = widths.Sum()
                Dim x = r.Left
                If legend.Alignment = StringAlignment.Center Then x = r.Left + Math.Max(0, (r.Width - total) / 2)
                If legend.Alignment = StringAlignment.Far Then x = r.Left + Math.Max(0, r.Width - total)
                Dim y = If(legend.Docking = Docking.Top, r.Top, r.Bottom - lh)
                For i = 0 To entries.Count - 1
                    drawEntry(i, x, y)
                    x += widths(i)
                Next
                If legend.Docking = Docking.Top Then r.Y += lh + 4
                r.Height -= lh + 4
            Else
                Dim w = Math.Min(widths.Max(), r.Width / 3)
                Dim x = r.Right - w
                For i = 0 To entries.Count - 1
                    drawEntry(i, x, r.Top + i * lh)
                Next
                r.Width -= w + 4
            End If
            Return r
        End Function

        Private Shared Function FormatValue(v As Double, format As String) As String
            Try
                If String.IsNullOrEmpty(format) Then Return v.ToString("#,##0.##", CultureInfo.CurrentCulture)
                If format.Contains("{") Then Return String.Format(CultureInfo.CurrentCulture, format, v)
                Return v.ToString(format, CultureInfo.CurrentCulture)
            Catch ex As FormatException
                Return v.ToString(CultureInfo.CurrentCulture)
            End Try
        End Function

        ''' <summary>1, 2 or 5 times a power of ten, at least raw.</summary>
        Private Shared Function NiceStep(raw As Double) As Double
            If Not (raw > 0) OrElse Double.IsInfinity(raw) Then Return 1
            Dim p = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim f = raw / p
            Return If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10))) * p
        End Function

        Private Shared Function Finite(v As Double) As Boolean
            Return Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v)
        End Function

        Private Shared Function MakePen(grid As Grid) As Pen
            Dim p As New Pen(grid.LineColor)
            If grid.LineDashStyle = ChartDashStyle.Dot Then p.DashStyle = DashStyle.Dot
            Return p
        End Function

        ''' <summary>
        ''' Draws the axes and the series of one area. The series drawn are those naming the area
        ''' or an area the chart does not have. Bar series put the X axis on the left (first point at
        ''' the bottom unless AxisX.IsReversed) and the values along the bottom; Column and Line
        ''' series put X along the bottom.
        ''' </summary>
        Private Sub DrawArea(g As Graphics, r As RectangleF, area As ChartArea)
            Dim plotted = Series.Where(Function(s) s.ChartArea = area.Name OrElse ChartAreas.IndexOf(s.ChartArea) < 0).ToList()
            Dim horizontal = plotted.Any(Function(s) s.ChartType = SeriesChartType.Bar)
            Dim isBars = Function(s As Series) s.ChartType = SeriesChartType.Bar OrElse s.ChartType = SeriesChartType.Column
            ' All X values zero: the points are placed by index, 1, 2, 3..., as in the framework.
            Dim indexed = plotted.All(Function(s) s.Points.All(Function(q) q.XValue = 0))
            Dim xOf = Function(s As Series, i As Integer) If(indexed, i + 1.0, s.Points(i).XValue)
            Dim yOf = Function(q As DataPoint) If(q.YValues.Length > 0, q.YValues(0), Double.NaN)

            Dim xs As New List(Of Double), ys As New List(Of Double)
            For Each s In plotted
                For i = 0 To s.Points.Count - 1
                    If Finite(xOf(s, i)) Then xs.Add(xOf(s, i))
                    If Finite(yOf(s.Points(i))) Then ys.Add(yOf(s.Points(i)))
                Next
            Next
            Dim distinct = xs.Distinct().OrderBy(Function(x) x).ToList()
            Dim spacing = 1.0
            If distinct.Count > 1 Then spacing = Enumerable.Range(1, distinct.Count - 1).Min(Function(i) distinct(i) - distinct(i - 1))
            Dim half = If(plotted.Any(isBars), spacing / 2, 0)

            ' Category (X) range
            Dim xMin = If(distinct.Count > 0, distinct.First() - half, 0)
            Dim xMax = If(distinct.Count > 0, distinct.Last() + half, 1)
            If Finite(area.AxisX.Minimum) Then xMin = area.AxisX.Minimum
            If Finite(area.AxisX.Maximum) Then xMax = area.AxisX.Maximum
            If xMax <= xMin Then xMin -= 0.5 : xMax = xMin + 1

            ' Value (Y) range, from zero
            Dim yMin = Math.Min(0, If(ys.Count > 0, ys.Min(), 0))
            Dim yMax = Math.Max(0, If(ys.Count > 0, ys.Max(), 1))
            If Finite(area.AxisY.Minimum) Then yMin = area.AxisY.Minimum
            If Finite(area.AxisY.Maximum) Then yMax = area.AxisY.Maximum
            If yMax <= yMin Then yMax = yMin + 1
            Dim yStep = If(area.AxisY.Interval > 0, area.AxisY.Interval, NiceStep((yMax - yMin) / 5))
            If Not Finite(area.AxisY.Minimum) Then yMin = Math.Floor(yMin / yStep) * yStep
            If Not Finite(area.AxisY.Maximum) Then yMax = Math.Ceiling(yMax / yStep) * yStep
            If yMax <= yMin Then yMax = yMin + yStep

            ' Tick labels
            Dim valueTicks As New List(Of (V As Double, Text As String))
            Dim v0 = Math.Ceiling(yMin / yStep - 0.000001) * yStep
            Dim k = 0
            While v0 + k * yStep <= yMax + yStep * 0.000001 AndAlso k < 100
                Dim v = v0 + k * yStep
                If Math.Abs(v) < yStep * 0.000001 Then v = 0
                valueTicks.Add((v, FormatValue(v, area.AxisY.LabelStyle.Format)))
                k += 1
            End While
            Dim catTicks As New List(Of (V As Double, Text As String))
            Dim labelled = plotted.Any(Function(s) s.Points.Any(Function(q) Not String.IsNullOrEmpty(q.AxisLabel)))
            If labelled Then
                For Each s In plotted
                    For i = 0 To s.Points.Count - 1
                        Dim x = xOf(s, i)
                        If Not String.IsNullOrEmpty(s.Points(i).AxisLabel) AndAlso Not catTicks.Any(Function(t) t.V = x) Then
                            catTicks.Add((x, s.Points(i).AxisLabel))
                        End If
                    Next
                Next
            Else
                Dim xStep = If(area.AxisX.Interval > 0, area.AxisX.Interval, NiceStep((xMax - xMin) / 8))
                If (xMax - xMin) / xStep > 60 Then xStep = NiceStep((xMax - xMin) / 8)
                Dim x0 = Math.Ceiling(xMin / xStep - 0.000001) * xStep
                k = 0
                While x0 + k * xStep <= xMax + xStep * 0.000001
                    Dim x = x0 + k * xStep
                    If Math.Abs(x) < xStep * 0.000001 Then x = 0
                    catTicks.Add((x, FormatValue(x, area.AxisX.LabelStyle.Format)))
                    k += 1
                End While
            End If

            Dim xFont = If(area.AxisX.LabelStyle.Font, Font)
            Dim yFont = If(area.AxisY.LabelStyle.Font, Font)
            Dim catFontH = xFont.GetHeight(g)
            Dim valFontH = yFont.GetHeight(g)
            Dim titleH = Font.GetHeight(g) + 4
            Dim catTitleH = If(String.IsNullOrEmpty(area.AxisX.Title), 0, titleH)
            Dim valTitleH = If(String.IsNullOrEmpty(area.AxisY.Title), 0, titleH)
            Dim maxCatW = If(catTicks.Count > 0, catTicks.Max(Function(t) g.MeasureString(t.Text, xFont).Width), 0)
            Dim maxValW = If(valueTicks.Count > 0, valueTicks.Max(Function(t) g.MeasureString(t.Text, yFont).Width), 0)

            Dim left, bottom As Single
            If horizontal Then
                left = Math.Min(maxCatW, r.Width * 0.4F) + catTitleH + 6
                bottom = valFontH + valTitleH + 6
            Else
                left = Math.Min(maxValW, r.Width * 0.3F) + valTitleH + 6
                bottom = catFontH + catTitleH + 6
            End If
            Dim rightPad = If(horizontal, Math.Min(maxValW / 2 + 4, r.Width * 0.1F), 12)
            Dim p As New RectangleF(r.Left + left, r.Top + valFontH, r.Width - left - rightPad, r.Height - bottom - valFontH)
            If p.Width < 10 OrElse p.Height < 10 Then Return

            Dim rev = area.AxisX.IsReversed
            Dim catPix = Function(x As Double) As Single
                             Dim f = (x - xMin) / (xMax - xMin)
                             If horizontal Then Return CSng(If(rev, p.Top + f * p.Height, p.Bottom - f * p.Height))
                             Return CSng(If(rev, p.Right - f * p.Width, p.Left + f * p.Width))
                         End Function
            Dim valPix = Function(v As Double) As Single
                             Dim f = (Math.Max(yMin, Math.Min(yMax, v)) - yMin) / (yMax - yMin)
                             If horizontal Then Return CSng(p.Left + f * p.Width)
                             Return CSng(p.Bottom - f * p.Height)
                         End Function

            Dim near As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center, .FormatFlags = StringFormatFlags.NoWrap, .Trimming = StringTrimming.EllipsisCharacter}
            Dim center As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}

            ' Grid lines
            If area.AxisY.MajorGrid.Enabled Then
                Using pen = MakePen(area.AxisY.MajorGrid)
                    For Each t In valueTicks
                        Dim q = valPix(t.V)
                        If horizontal Then g.DrawLine(pen, q, p.Top, q, p.Bottom) Else g.DrawLine(pen, p.Left, q, p.Right, q)
                    Next
                End Using
            End If
            If area.AxisX.MajorGrid.Enabled Then
                Using pen = MakePen(area.AxisX.MajorGrid)
                    For Each t In catTicks
                        Dim q = catPix(t.V)
                        If horizontal Then g.DrawLine(pen, p.Left, q, p.Right, q) Else g.DrawLine(pen, q, p.Top, q, p.Bottom)
                    Next
                End Using
            End If

            ' Tick labels and axis titles
            For Each t In valueTicks
                Dim q = valPix(t.V)
                If horizontal Then
                    g.DrawString(t.Text, yFont, Brushes.Black, New RectangleF(q - 60, p.Bottom + 3, 120, valFontH + 2), center)
                Else
                    g.DrawString(t.Text, yFont, Brushes.Black, New RectangleF(r.Left + valTitleH, q - valFontH, left - valTitleH - 4, valFontH * 2), near)
                End If
            Next
            For Each t In catTicks
                Dim q = catPix(t.V)
                If horizontal AndAlso (q < p.Top - 1 OrElse q > p.Bottom + 1) Then Continue For
                If Not horizontal AndAlso (q < p.Left - 1 OrElse q > p.Right + 1) Then Continue For
                If horizontal Then
                    g.DrawString(t.Text, xFont, Brushes.Black, New RectangleF(r.Left + catTitleH, q - catFontH, left - catTitleH - 4, catFontH * 2), near)
                Else
                    g.DrawString(t.Text, xFont, Brushes.Black, New RectangleF(q - 80, p.Bottom + 3, 160, catFontH + 2), center)
                End If
            Next
            Dim bottomTitle = If(horizontal, area.AxisY.Title, area.AxisX.Title)
            Dim sideTitle = If(horizontal, area.AxisX.Title, area.AxisY.Title)
            If Not String.IsNullOrEmpty(bottomTitle) Then
                g.DrawString(bottomTitle, Font, Brushes.Black, New RectangleF(p.Left, r.Bottom - titleH, p.Width, titleH), center)
            End If
            If Not String.IsNullOrEmpty(sideTitle) Then
                Dim state = g.Save()
                g.TranslateTransform(r.Left, p.Top + p.Height / 2)
                g.RotateTransform(-90)
                g.DrawString(sideTitle, Font, Brushes.Black, New RectangleF(-p.Height / 2, 0, p.Height, titleH), center)
                g.Restore(state)
            End If

            ' Axis lines and the zero line
            g.DrawLine(Pens.Gray, p.Left, p.Top, p.Left, p.Bottom)
            g.DrawLine(Pens.Gray, p.Left, p.Bottom, p.Right, p.Bottom)
            If yMin < 0 AndAlso yMax > 0 Then
                Dim z = valPix(0)
                If horizontal Then g.DrawLine(Pens.Black, z, p.Top, z, p.Bottom) Else g.DrawLine(Pens.Black, p.Left, z, p.Right, z)
            End If

            ' Series
            Dim sideBySide = plotted.Where(Function(s) isBars(s) AndAlso Not String.Equals(s("DrawSideBySide"), "False", StringComparison.OrdinalIgnoreCase)).ToList()
            Dim barWidth = spacing * 0.8
            Dim state2 = g.Save()
            Dim clip = p
            clip.Inflate(2, 2)
            g.SetClip(clip)
            For Each s In plotted
                Dim color = SeriesColor(s)
                Dim labelFont = If(s.Font, Font)
                Dim labelOf = Function(pt As DataPoint) As String
                                  If Not String.IsNullOrEmpty(pt.Label) Then Return pt.Label
                                  If s.IsValueShownAsLabel Then Return FormatValue(yOf(pt), s.LabelFormat)
                                  Return ""
                              End Function
                If isBars(s) Then
                    Dim slot = sideBySide.IndexOf(s)
                    Dim w = If(slot >= 0, barWidth / sideBySide.Count, barWidth)
                    Using b As New SolidBrush(color)
                        For i = 0 To s.Points.Count - 1
                            Dim y = yOf(s.Points(i))
                            If Not Finite(y) Then Continue For
                            Dim c0 = xOf(s, i) - barWidth / 2 + Math.Max(0, slot) * w
                            Dim a1 = catPix(c0), a2 = catPix(c0 + w)
                            Dim b1 = valPix(Math.Max(yMin, Math.Min(0, yMax))), b2 = valPix(y)
                            Dim rect = If(horizontal,
                                          RectangleF.FromLTRB(Math.Min(b1, b2), Math.Min(a1, a2), Math.Max(b1, b2), Math.Max(a1, a2)),
                                          RectangleF.FromLTRB(Math.Min(a1, a2), Math.Min(b1, b2), Math.Max(a1, a2), Math.Max(b1, b2)))
                            g.FillRectangle(b, rect)
                            Dim text = labelOf(s.Points(i))
                            If text = "" Then Continue For
                            Dim sz = g.MeasureString(text, labelFont)
                            Dim lx, ly As Single
                            If horizontal Then
                                lx = If(y >= 0, rect.Right + 2, rect.Left - sz.Width - 2)
                                lx = Math.Max(p.Left, Math.Min(p.Right - sz.Width, lx))
                                ly = rect.Top + (rect.Height - sz.Height) / 2
                            Else
                                lx = rect.Left + (rect.Width - sz.Width) / 2
                                ly = If(y >= 0, rect.Top - sz.Height, rect.Bottom)
                                ly = Math.Max(p.Top - 2, Math.Min(p.Bottom - sz.Height, ly))
                            End If
                            g.DrawString(text, labelFont, Brushes.Black, lx, ly)
                        Next
                    End Using
                Else
                    Dim pts As New List(Of PointF)
                    For i = 0 To s.Points.Count - 1
                        Dim y = yOf(s.Points(i))
                        If Not Finite(y) Then Continue For
                        Dim a = catPix(xOf(s, i)), b = valPix(y)
                        pts.Add(If(horizontal, New PointF(b, a), New PointF(a, b)))
                    Next
                    Using pen As New Pen(color, Math.Max(1, s.BorderWidth)), b As New SolidBrush(color)
                        If pts.Count > 1 Then g.DrawLines(pen, pts.ToArray())
                        For Each pt In pts
                            g.FillEllipse(b, pt.X - 2.5F, pt.Y - 2.5F, 5, 5)
                        Next
                    End Using
                    Dim j = 0
                    For i = 0 To s.Points.Count - 1
                        If Not Finite(yOf(s.Points(i))) Then Continue For
                        Dim text = labelOf(s.Points(i))
                        If text <> "" Then
                            Dim sz = g.MeasureString(text, labelFont)
                            g.DrawString(text, labelFont, Brushes.Black, pts(j).X - sz.Width / 2, pts(j).Y - sz.Height - 3)
                        End If
                        j += 1
                    Next
                End If
            Next
            g.Restore(state2)
        End Sub
    End Class

End Namespace
