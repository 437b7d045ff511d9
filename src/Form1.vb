' Builds the unit-operation palette, with one tab per industry, and paints a vertical block flow
' diagram whose arrows carry material names, percentages and tonnages. On load the form runs a
' licence check and then creates the project property objects. It reads the unit-operation library
' from a JSON file next to the executable, builds the palette and header, and computes mass
' balance and finance. Only after all of that does it attach the volume handlers. The paint
' handler reads each per-stream volume array at the same index as the block it labels, and it
' draws nothing until Utilization has exactly one entry per block. Icons are loaded once per key
' into iconCache, which outlives the tiles that show them.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports Newtonsoft.Json
Imports System.IO
Imports ClosedXML.Excel
Imports OpenAI.Chat
Imports System.ClientModel
Imports System.Text.Json
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data
Imports System.Windows.Forms
Imports System.Reflection

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Diagram blocks in flow order: block i's arrow runs down to block i+1. The paint handler
    ''' casts each Tag to UnitProps.
    ''' </summary>
    Public blocks As New List(Of PictureBox)
    ''' <summary>
    ''' Shared by palette tiles and their pictures, so both stay the same width.
    ''' </summary>
    Private Const BlockWidth As Integer = 120
    Private Const BlockHeight As Integer = 60
    ''' <summary>
    ''' Used by the paint handler as the horizontal offset of output labels to the left of a block,
    ''' not as a vertical gap.
    ''' </summary>
    Private Const VerticalSpacing As Integer = 180
    ''' <summary>
    ''' Grid pitch, length of the utility arrow, and the gap between the last block and the product
    ''' summary.
    ''' </summary>
    Private Const GridStep As Integer = 30
    ''' <summary>
    ''' Maps an operation key to its icon. A Nothing value records a lookup that found nothing, so
    ''' it is not repeated.
    ''' </summary>
    Private iconCache As Dictionary(Of String, Image)
    ''' <summary>
    ''' Element i is the stream leaving block i toward block i+1. Element 0 also goes to the
    ''' ingredients summary.
    ''' </summary>
    Private TotalMaterialToNext() As Double
    ''' <summary>
    ''' This array and the other stream arrays below are read at block index i, and only when the
    ''' matching name on that block is non-blank.
    ''' </summary>
    Private TotalIngredient1Volume() As Double
    Private TotalIngredient2Volume() As Double
    Private TotalIngredient3Volume() As Double
    Private TotalIngredient4Volume() As Double
    Private TotalIngredient5Volume() As Double
    Private TotalProduct1Volume() As Double
    Private TotalProduct2Volume() As Double
    Private TotalProduct3Volume() As Double
    Private TotalWasteDryVolume() As Double
    Private TotalWasteWetVolume() As Double
    Private TotalWaterOutVolume() As Double
    ''' <summary>
    ''' Only its length is checked in the paint handler, where it works as the gate that the arrays
    ''' match the block list.
    ''' </summary>
    Private Utilization() As Double
    Private processProps As ProcessProps
    Public productProps As ProductProps
    Public ingredientProps As IngredientProps
    Private tabTools As TabControl
    Private flpFood As FlowLayoutPanel
    Private flpChemical As FlowLayoutPanel
    Private flpPharma As FlowLayoutPanel
    Private showByCategory As Boolean
    Private btnSortToggle As Button
    ''' <summary>
    ''' Keyed by operation name. The same key becomes the tile's Tag, its caption and the icon
    ''' resource name.
    ''' </summary>
    Public Shared UnitOpLibrary As Dictionary(Of String, UnitOperation)

    Friend WithEvents pnlUnitOperations As Panel
    Friend WithEvents pnlDiagramCanvas As Panel
    ''' <summary>
    ''' Annual volume shown in the header. Its value is set from processProps before any change
    ''' handler is attached.
    ''' </summary>
    Friend WithEvents showVolume As NumericUpDown

    'Start: licence check, then the project data, palette and diagram
    ' ******************************************************************
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The licence check runs before anything else. When it sets ForceExitDueToLicense, none of
        ' the project or palette objects are created.
        LicenseManagerSimple.EnforceLicenseBehavior()
        If ForceExitDueToLicense Then Return
        InitializeApplication()
    End Sub

    ''' <summary>
    ''' Order matters: the library must be loaded before the palette is built, and blocks must exist
    ''' before mass balance and finance are computed for the same annual volume.
    ''' </summary>
    Friend Sub InitializeApplication()
        iconCache = New Dictionary(Of String, Image)
        processProps = New ProcessProps
        productProps = New ProductProps
        ingredientProps = New IngredientProps
        packagingProps = New PackagingProps
        equipmentAltProps = New EquipmentAltProps
        ' Fully qualified because Newtonsoft.Json is also imported and has its own JsonSerializer.
        ' A missing file makes File.ReadAllText throw here, before any UI is built.
        UnitOpLibrary = System.Text.Json.JsonSerializer.Deserialize(Of Dictionary(Of String, UnitOperation))(
            File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UnitOperations.json")))
        Me.Text = $"TEA Navigator v{Application.ProductVersion} - Block Diagram | Finance | TEA Modeling - License for: {LicenseUserName}  {currentFilePath}"

        BuildUnitOperations()
        BuildBFDHeaderLayout()
        showProcessName.Text = processProps.ProcessName
        showProductName.Text = processProps.ProdName
        EnsureFixedBlocks()
        CalculateMassBalanceAndPnL(processProps.AnnualVolume)
        UpdateFinanceGrid(processProps.AnnualVolume)

        ' Menu entries follow the licence flags: investor features on one flag, the IE and
        ' simulation entries on another.
        ToolStripSaveScenario.Visible = LicenseState.HasInvestors
        ToolStripINV.Visible = LicenseState.HasInvestors
        ToolStripIE.Visible = LicenseState.HasIE
        SimulationToolStripMenuItem.Visible = LicenseState.HasIE

        ' The volume box is joined once the project exists, so its first value set by the
        ' designer neither recalculates nor checks the bottleneck.
        AddHandler showVolume.ValueChanged, AddressOf ShowVolume_Change
        AddHandler showVolume.ValueChanged, AddressOf CheckAddingAnotherMachine
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' When the licence forces an exit the close is not intercepted. Otherwise a False from
        ' ConfirmExit cancels it.
        If ForceExitDueToLicense Then Return
        e.Cancel = Not ConfirmExit()
    End Sub

    'Build the panel tool tab
    ' ******************************************************************
    Private Sub BuildUnitOperations()
        ' Clearing the panel first lets a rebuild replace the tab control instead of stacking a
        ' second one.
        tabTools = New TabControl() With {.Dock = DockStyle.Fill}
        pnlUnitOperations.Controls.Clear()
        pnlUnitOperations.Controls.Add(tabTools)

        Dim lblHeader As New Label() With {
        .Text = "Unit Operations",
        .Font = New Font("Segoe UI", 10, FontStyle.Bold),
        .Dock = DockStyle.Top,
        .Height = 40,
        .TextAlign = ContentAlignment.MiddleCenter
            }

        btnSortToggle = New Button With {
            .Text = "Show by Category",
            .Font = New Font("Segoe UI", 8),
            .Dock = DockStyle.Top,
            .Height = 20,
            .TextAlign = ContentAlignment.MiddleCenter
            }
        ' With Top docking the control added last docks first, so the header sits above the button
        ' and the Fill tab control takes the remaining space.
        pnlUnitOperations.Controls.Add(btnSortToggle)
        pnlUnitOperations.Controls.Add(lblHeader)

        ' The handler takes no parameters, which VB's relaxed delegate conversion allows for
        ' Click.
        AddHandler btnSortToggle.Click, AddressOf btnSortToggle_Click

        Dim tabFood As New TabPage("  Food ")
        Dim tabChemical As New TabPage(" Chemical ")
        Dim tabPharma As New TabPage(" Pharma ")

        tabTools.TabPages.AddRange({tabFood, tabChemical, tabPharma})

        flpFood = CreateFlowPanel()
        flpChemical = CreateFlowPanel()
        flpPharma = CreateFlowPanel()

        tabFood.Controls.Add(flpFood)
        tabChemical.Controls.Add(flpChemical)
        tabPharma.Controls.Add(flpPharma)

        ' Fills the three flow panels just created. The sort toggle calls it again later.
        LoadUnitOperationTiles()
    End Sub

    Private Sub btnSortToggle_Click()
        showByCategory = Not showByCategory
        ' The caption names the mode the next click switches to, not the current one.
        btnSortToggle.Text = If(showByCategory, "Show A→Z", "Show by Category")
        LoadUnitOperationTiles()
    End Sub

    ''' <summary>
    ''' Rebuilds every tab from UnitOpLibrary in the current sort mode. Tiles come from
    ''' CreateToolTile and headers from AddCategoryHeader.
    ''' </summary>
    Private Sub LoadUnitOperationTiles()

        ' The old tiles are released; their icons stay in iconCache.
        For Each tile In flpFood.Controls.Cast(Of Control)().Concat(flpChemical.Controls.Cast(Of Control)()).Concat(flpPharma.Controls.Cast(Of Control)()).ToList()
            ' ToList takes a snapshot first, because disposing a control removes it from its
            ' parent's collection and would disturb a live enumeration.
            tile.Dispose()
        Next
        flpFood.Controls.Clear()
        flpChemical.Controls.Clear()
        flpPharma.Controls.Clear()

        ' A category missing from this list gets IndexOf -1 and so sorts ahead of Preparation.
        Dim categoryOrder = New String() {"Preparation", "Transformation", "Separation", "Forming", "Finishing"}

        ' By category, "Mixer" in Transformation follows "Washer" in Preparation. A→Z, it is the
        ' other way round.
        Dim orderedItems As IEnumerable(Of KeyValuePair(Of String, UnitOperation)) = If(showByCategory,
        UnitOpLibrary.OrderBy(Function(u) Array.IndexOf(categoryOrder, u.Value.Category)).ThenBy(Function(kvp) kvp.Key),
        UnitOpLibrary.OrderBy(Function(kvp) kvp.Key))

        ' One ordered sequence interleaves all industries, so each tab keeps its own last
        ' category. A header is added only when the category changes within that tab.
        Dim lastCategoryFood As String = Nothing
        Dim lastCategoryChemical As String = Nothing
        Dim lastCategoryPharma As String = Nothing

        For Each kvp In orderedItems

            Dim key = kvp.Key
            Dim unitOp = kvp.Value

            Dim tile = CreateToolTile(key)

            If showByCategory Then
                Select Case unitOp.Industry
                    Case "Food"
                        If unitOp.Category <> lastCategoryFood Then
                            lastCategoryFood = unitOp.Category
                            AddCategoryHeader(flpFood, lastCategoryFood)
                        End If
                    Case "Chemical"
                        If unitOp.Category <> lastCategoryChemical Then
                            lastCategoryChemical = unitOp.Category
                            AddCategoryHeader(flpChemical, lastCategoryChemical)
                        End If
                    Case "Pharma"
                        If unitOp.Category <> lastCategoryPharma Then
                            lastCategoryPharma = unitOp.Category
                            AddCategoryHeader(flpPharma, lastCategoryPharma)
                        End If
                End Select
            End If

            ' Only these three industry names route a tile into a tab.
            Select Case unitOp.Industry
                Case "Food"
                    flpFood.Controls.Add(tile)
                Case "Chemical"
                    flpChemical.Controls.Add(tile)
                Case "Pharma"
                    flpPharma.Controls.Add(tile)
            End Select

        Next

    End Sub

    Private Sub AddCategoryHeader(flp As FlowLayoutPanel, category As String)
        Dim lbl As New Label() With {
            .Text = category,
            .Font = New Font("Segoe UI", 9, FontStyle.Bold),
            .AutoSize = False,
            .Height = 20,
            .Width = flp.Width - 10,
            .ForeColor = Color.DarkBlue,
            .BackColor = Color.AliceBlue,
            .TextAlign = ContentAlignment.MiddleLeft,
            .Padding = New Padding(4, 2, 0, 2)
        }
        flp.Controls.Add(lbl)
    End Sub

    Private Function CreateFlowPanel() As FlowLayoutPanel
        ' Top-down without wrapping gives a single scrolling column.
        Dim flp As New FlowLayoutPanel() With {
        .Dock = DockStyle.Fill,
        .FlowDirection = FlowDirection.TopDown,
        .WrapContents = False,
        .AutoScroll = True,
        .Padding = New Padding(8)
    }
        Return flp
    End Function

    Private Function CreateToolTile(unitOperation As String) As Panel

        Dim tile As New Panel() With {
        .Width = BlockWidth,
        .Height = 84,
        .Margin = New Padding(6)
    }

        Dim pic As New PictureBox() With {
        .Size = New Size(BlockWidth, BlockHeight),
        .Location = New Point(0, 0),
        .BackColor = Color.AliceBlue,
        .BorderStyle = BorderStyle.FixedSingle,
        .SizeMode = PictureBoxSizeMode.Zoom,
        .Cursor = Cursors.Hand,
        .Tag = unitOperation,
        .Image = LoadIcon(unitOperation)
    }

        AddHandler pic.DoubleClick, AddressOf Tool_DoubleClick

        Dim lbl As New Label() With {
        .Text = unitOperation,
        .AutoSize = False,
        .TextAlign = ContentAlignment.MiddleCenter,
        .Width = BlockWidth,
        .Height = 20,
        .Top = 62
    }

        tile.Controls.Add(pic)
        tile.Controls.Add(lbl)

        Return tile
    End Function

    ''' <summary>
    ''' Checks the cache first, then the generated resources, then an embedded PNG. If neither
    ''' source has an icon, Nothing is cached and returned, and ContainsKey then short-circuits
    ''' later calls.
    ''' </summary>
    Private Function LoadIcon(unitOperation As String) As Image
        If iconCache.ContainsKey(unitOperation) Then
            Return iconCache(unitOperation)
        End If

        ' --- Prova da Resource generata (My.Resources) ---
        Try
            ' If the object under this name is not an Image, the cast throws, the exception is
            ' caught, and the lookup falls through to the embedded file.
            Dim resObj = My.Resources.ResourceManager.GetObject(unitOperation)
            If resObj IsNot Nothing Then
                Dim img = CType(resObj, Image)
                ' The cached icon is a copy, independent of the object the resource manager
                ' returned, which is released.
                iconCache(unitOperation) = CType(img.Clone(), Image)
                img.Dispose()
                Return iconCache(unitOperation)
            End If
        Catch ex As Exception
            ' ignora, fallback al file
        End Try

        ' --- Fallback: prova a caricare dal file .resx separato nell’assembly ---
        Try
            Dim asm = Assembly.GetExecutingAssembly()
            ' For an assembly named App and key Mixer, this looks up App.Assets.Icons.Mixer.png.
            Dim resourceName = String.Format("{0}.Assets.Icons.{1}.png", asm.GetName().Name, unitOperation)
            Using stream = asm.GetManifestResourceStream(resourceName)
                If stream IsNot Nothing Then
                    ' GDI+ needs the source stream for the image's whole lifetime, and the stream
                    ' closes at End Using. The cached bitmap holds its own copy of the pixels, so
                    ' it stays usable afterwards.
                    Dim img = Image.FromStream(stream)
                    iconCache(unitOperation) = New Bitmap(img)
                    img.Dispose()
                    Return iconCache(unitOperation)
                End If
            End Using
        Catch ex As Exception
            ' ignora, nessuna icona trovata
        End Try
        iconCache(unitOperation) = Nothing
        Return Nothing
    End Function

    'Build block flow header
    ' ******************************************************************
    Private Sub BuildBFDHeaderLayout()
        ' CDec feeds the decimal control. NumericUpDown throws if the volume lies outside its
        ' Minimum–Maximum range.
        showVolume.Value = CDec(processProps.AnnualVolume)
    End Sub

    'Draw the chart
    ' ******************************************************************
    Private Sub PnlDiagramCanvas_Paint(sender As Object, e As PaintEventArgs) Handles pnlDiagramCanvas.Paint

        ' Painting waits until Utilization has one entry per block, so the arrays indexed by i
        ' below cover every block.
        If Utilization Is Nothing OrElse Utilization.Length <> blocks.Count Then
            Exit Sub
        End If

        Dim g = e.Graphics
        ' Smooths the arrows, lines and rounded boxes drawn below.
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' --- Stili ---
        Dim arrowPen As New Pen(Color.Black, 1)
        Dim cap As New System.Drawing.Drawing2D.AdjustableArrowCap(6, 10)
        ' The cap sits at the end point of each line, so the direction of every DrawLine decides
        ' where the arrow points.
        arrowPen.CustomEndCap = cap

        Dim labelFont As New Font("Arial", 8, FontStyle.Bold)
        Dim labelFontNormal As New Font("Arial", 8, FontStyle.Regular)

        Dim usedTextPositions As New List(Of String)

        ' --- Disegna Griglia ---
        Dim gridSize As Integer = GridStep
        Dim gridColor As Color = Color.LightGray

        Using gridPen As New Pen(gridColor)
            gridPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

            ' Runs to the width inclusive, so the last grid line can fall on the right edge.
            For x As Integer = 0 To pnlDiagramCanvas.Width Step gridSize
                g.DrawLine(gridPen, x, 0, x, pnlDiagramCanvas.Height)
            Next

            For y As Integer = 0 To pnlDiagramCanvas.Height Step gridSize
                g.DrawLine(gridPen, 0, y, pnlDiagramCanvas.Width, y)
            Next
        End Using

        'Draw streams and utility
        ' --- Disegna Testo ---
        For i As Integer = 0 To blocks.Count - 1
            Dim pic As PictureBox = blocks(i)
            Dim unit As UnitProps = DirectCast(pic.Tag, UnitProps)
            ' One label mode, read from processProps, formats every stream label in this paint.
            Dim textStream As String = processProps.BlockArrowText

            Dim blockLeft = pic.Left
            Dim blockTop = pic.Top
            ' Integer division keeps the centre on whole pixels.
            Dim blockCenterY = blockTop + pic.Height \ 2
            Dim blockCenterX = blockLeft + pic.Width \ 2

            Dim ingTexts As New List(Of String)

            If Not String.IsNullOrWhiteSpace(unit.Ingredient1_Name) Then
                ingTexts.Add(FormatArrowLabel(unit.Ingredient1_Name, unit.Ingredient1_Percent, TotalIngredient1Volume(i), textStream))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Ingredient2_Name) Then
                ingTexts.Add(FormatArrowLabel(unit.Ingredient2_Name, unit.Ingredient2_Percent, TotalIngredient2Volume(i), textStream))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Ingredient3_Name) Then
                ingTexts.Add(FormatArrowLabel(unit.Ingredient3_Name, unit.Ingredient3_Percent, TotalIngredient3Volume(i), textStream))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Ingredient4_Name) Then
                ingTexts.Add(FormatArrowLabel(unit.Ingredient4_Name, unit.Ingredient4_Percent, TotalIngredient4Volume(i), textStream))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Ingredient5_Name) Then
                ingTexts.Add(FormatArrowLabel(unit.Ingredient5_Name, unit.Ingredient5_Percent, TotalIngredient5Volume(i), textStream))
            End If

            ' === Disegna le label degli ingredienti (a destra)
            If ingTexts.Any() Then
                Dim labelX = blockLeft + pic.Width + 40 ' a destra del blocco
                ' Rows are 16 px apart, starting count×10 above the centre. With three labels and
                ' centre 200, rows sit at 170, 186 and 202.
                Dim labelY = blockCenterY - ingTexts.Count * 10
                For Each txt In ingTexts

                    g.DrawString(txt, labelFont, Brushes.Green, labelX, labelY)
                    labelY += 16
                Next
                'Disegna Freccia Utility minimale
                Dim utilityArrowX = blockLeft + pic.Width + GridStep
                Dim utilityArrowEndX = blockLeft + pic.Width
                g.DrawLine(arrowPen, utilityArrowX, blockCenterY, utilityArrowEndX, blockCenterY)
            End If

            ' === Freccia verticale tra blocchi con MaterialToNext al centro
            If i < blocks.Count - 1 Then
                Dim nextTop = blocks(i + 1).Top

                Dim y1 = blockTop + pic.Height
                Dim y2 = nextTop - 10
                Dim xm = blockCenterX

                g.DrawLine(arrowPen, xm, y1, xm, y2)

                Dim posText = FormatArrowLabel(unit.MaterialToNext_Name, unit.MaterialToNext_Percent, TotalMaterialToNext(i), textStream)
                ' Centres the label on the arrow. With y1=260 and next top 440, y2=430 and
                ' textY=337.
                Dim textY = (y1 + y2) \ 2 - 8
                g.DrawString(posText, SystemFonts.DefaultFont, Brushes.Blue, xm + 10, textY)
            End If

            ' === Output Label a Sinistra (Waste, etc.)
            '*****************************************************
            Dim outTexts As New List(Of Tuple(Of String, Brush))

            ' Waste and water entries come first in red, then products in dark blue, all stacked
            ' on the left.
            If Not String.IsNullOrWhiteSpace(unit.WasteDry_Name) Then
                outTexts.Add(Tuple.Create(FormatArrowLabel(unit.WasteDry_Name, unit.WasteDry_Percent, TotalWasteDryVolume(i), textStream), Brushes.Red))
            End If
            If Not String.IsNullOrWhiteSpace(unit.WasteWet_Name) Then
                outTexts.Add(Tuple.Create(FormatArrowLabel(unit.WasteWet_Name, unit.WasteWet_Percent, TotalWasteWetVolume(i), textStream), Brushes.Red))
            End If
            If Not String.IsNullOrWhiteSpace(unit.WaterOut_Name) Then
                outTexts.Add(Tuple.Create(FormatArrowLabel(unit.WaterOut_Name, unit.WaterOut_Percent, TotalWaterOutVolume(i), textStream), Brushes.Red))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Product1_Name) Then
                outTexts.Add(Tuple.Create(FormatArrowLabel(unit.Product1_Name, unit.Product1_Percent, TotalProduct1Volume(i), textStream), Brushes.DarkBlue))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Product2_Name) Then
                outTexts.Add(Tuple.Create(FormatArrowLabel(unit.Product2_Name, unit.Product2_Percent, TotalProduct2Volume(i), textStream), Brushes.DarkBlue))
            End If
            If Not String.IsNullOrWhiteSpace(unit.Product3_Name) Then
                outTexts.Add(Tuple.Create(FormatArrowLabel(unit.Product3_Name, unit.Product3_Percent, TotalProduct3Volume(i), textStream), Brushes.DarkBlue))
            End If

            If outTexts.Count > 0 Then

                Dim x1 = blockLeft
                Dim x2 = blockLeft - 40

                ' Linea orizzontale fissa
                g.DrawLine(arrowPen, x1, blockCenterY, x2, blockCenterY)

                ' Etichette a sinistra
                For j As Integer = 0 To outTexts.Count - 1
                    Dim item = outTexts(j)
                    ' Text starts 180 px left of the arrow tip, which is 220 px left of the block,
                    ' using the same 16 px row spacing as the ingredients.
                    g.DrawString(item.Item1, labelFontNormal, item.Item2, x2 - VerticalSpacing, blockCenterY - outTexts.Count * 10 + j * 16)
                Next
            End If
        Next

        ' Chiamata al disegno di INGREDIENTS e PRODUCTS
        If blocks.Count > 0 Then
            Dim firstBlock As PictureBox = blocks(0)
            Dim xIn As Integer = firstBlock.Left + firstBlock.Width \ 2
            Dim yIn As Integer = firstBlock.Top
            ' The ingredients summary is anchored at the top centre of the first block and
            ' receives the first block's outgoing stream total.
            DrawIngredientsSummary(e.Graphics, ingredientProps.IngredientLine, xIn, yIn, TotalMaterialToNext(0))
        End If

        If blocks.Count > 0 Then
            Dim lastBlock As PictureBox = blocks(blocks.Count - 1)
            Dim xOut As Integer = lastBlock.Left + lastBlock.Width \ 2
            ' The product boxes start 30 px below the last block, centred on it.
            Dim yOut As Integer = lastBlock.Bottom + GridStep
            DrawProductsSummary(e.Graphics, productProps.ProductLines, xOut, yOut)
        End If

        arrowPen.Dispose()
        cap.Dispose()
        labelFont.Dispose()
        labelFontNormal.Dispose()
    End Sub

    ''' <summary>
    ''' Trimmed and case-insensitive. A Nothing option falls to Case Else. For "both" with Water,
    ''' 12.345 and 3.21, the result is "Water 3.2 ton (12.3%)", with the decimal separator taken
    ''' from the current culture.
    ''' </summary>
    Private Function FormatArrowLabel(name As String, percent As Double, tons As Double, arrowOption As String) As String
        Select Case arrowOption?.Trim().ToLower()
            Case "none"
                Return name
            Case "percentage"
                Return $"{name} ({percent:0.#}%)"
            Case "ton"
                Return $"{name} {tons:0.0} ton"
            Case "both"
                Return $"{name} {tons:0.0} ton ({percent:0.#}%)"
            Case Else
                Return $"{name} {tons:0.0} ton ({percent:0.#}%)" ' Default generico
        End Select
    End Function

    ''' <summary>
    ''' Keeps products with a name and a positive percent, largest first. Above four, the top three
    ''' stay and the rest merge into Other: 40, 25, 15, 12 and 8 become 40, 25, 15 and Other 20.
    ''' Exactly four are all kept.
    ''' </summary>
    Private Sub DrawProductsSummary(g As Graphics, products As List(Of ProductLine), centerX As Integer, startY As Integer)
        If products Is Nothing OrElse products.Count = 0 Then Exit Sub

        Dim sortedProducts = products.
        Where(Function(p) p.Percent > 0 AndAlso Not String.IsNullOrWhiteSpace(p.ProductName)).
        OrderByDescending(Function(p) p.Percent).
        ToList()

        If sortedProducts.Count > 4 Then
            Dim topThree = sortedProducts.Take(3).ToList()
            Dim otherProduct As New ProductLine() With {
        .ProductName = "Other",
        .Percent = sortedProducts.Skip(3).Sum(Function(p) p.Percent),
        .Value = 0
    }
            topThree.Add(otherProduct)
            sortedProducts = topThree
        End If

        Dim boxWidth As Integer = 110
        Dim boxHeight As Integer = 50
        Dim spacing As Integer = 10
        ' Four boxes give 4×110 + 3×10 = 470 px, starting 235 px left of the centre.
        Dim totalWidth As Integer = sortedProducts.Count * boxWidth + (sortedProducts.Count - 1) * spacing
        Dim totalStartX As Integer = centerX - totalWidth \ 2

        For i As Integer = 0 To sortedProducts.Count - 1
            Dim rect As New Rectangle(totalStartX + i * (boxWidth + spacing), startY, boxWidth, boxHeight)

            ' Draw rounded rectangle
            Using path As New System.Drawing.Drawing2D.GraphicsPath()
                Dim radius As Integer = 15
                ' Each corner arc sits in a 15 px square, so the corners curve with a 7.5 px
                ' radius.
                path.AddArc(rect.X, rect.Y, radius, radius, 180, 90)
                path.AddArc(rect.Right - radius, rect.Y, radius, radius, 270, 90)
                path.AddArc(rect.Right - radius, rect.Bottom - radius, radius, radius, 0, 90)
                path.AddArc(rect.X, rect.Bottom - radius, radius, radius, 90, 90)
                path.CloseFigure()
                g.FillPath(Brushes.LightSkyBlue, path)
                g.DrawPath(Pens.Black, path)
            End Using

            ' Tonnage is recomputed from the annual volume and the share. With 12,000 and 25%,
            ' that is 3,000 t. The line's Value field is not used.
            Dim tonnes As Double = processProps.AnnualVolume * sortedProducts(i).Percent / 100
            Dim format As New StringFormat() With {.Alignment = StringAlignment.Center}
            Dim labelFont As New Font("Segoe UI", 9, FontStyle.Bold)
            Dim detailFont As New Font("Segoe UI", 8, FontStyle.Regular)

            g.DrawString(sortedProducts(i).ProductName, labelFont, Brushes.Black, New RectangleF(rect.X, rect.Y + 5, rect.Width, 20), format)
            g.DrawString($"{sortedProducts(i).Percent:0.0}%    " & $"{tonnes:0,0} t", detailFont, Brushes.Black, New RectangleF(rect.X, rect.Y + 28, rect.Width, 18), format)
            format.Dispose()
            labelFont.Dispose()
            detailFont.Dispose()
        Next
    End Sub

End Class
