' Lets the user compare up to four equipment alternatives for one unit operation of the process
' drawn on Form1, and shows the units, investment, running expenses and fully-loaded cost each one
' needs across a range of production volumes. Alt 1 is read from and written back to the block's
' UnitProps. Alts 2–4 are kept as EquipmentAltLine rows in EquipmentAltLines, which
' dgvEquipmentAlternatives displays. Picking a block in cboBlocks first saves the textboxes of the
' block being left, keyed by CurrentBlock, and then loads the new block, so CurrentBlock,
' Alt1Texts and the bound list are the state these steps share. Calc fills dgvSensitivity and
' highlights the cheapest alternative in each row, and the AI buttons pass text built from the
' block and the grid to frmAIInsights. Save and Close writes the Alt 1 of every visited block back
' before FormClosing stores Alts 2–4.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmAnalyzeEquipment
    ''' <summary>
    ''' Process-wide settings: working days, yield and shifts seed the hour inputs, and LaborRate,
    ''' KWHrCost and FacilityRent price the running expenses in CalcUnits. A new ProcessProps is
    ''' created on load when none is given.
    ''' </summary>
    Public Property ThisProcessProps As ProcessProps
    ''' <summary>
    ''' Alt 2–4 rows of every block, each tagged with its block number as a string. This list is the
    ''' grid's data source, so SaveAlternativeData edits it directly. It is created empty on load
    ''' when not supplied.
    ''' </summary>
    Public Property EquipmentAltLines As System.ComponentModel.BindingList(Of EquipmentAltLine)

    ''' <summary>
    ''' Binds EquipmentAltLines to dgvEquipmentAlternatives, and SaveAlternativeData reaches the
    ''' list through its DataSource.
    ''' </summary>
    Private bs As BindingSource
    ''' <summary>
    ''' Number shown in cboBlocks for the selected unit operation, which is one more than its index
    ''' in Form1.blocks, so Block 3 is blocks(2). It stays 0 until a block is picked, and
    ''' SaveAlternativeData and SaveAlt1ToProps write under it.
    ''' </summary>
    Dim CurrentBlock As Integer = 0
    ''' <summary>
    ''' The Alt 1 textbox texts of each block left before Save and Close (after a swap or an edit),
    ''' keyed by block number, so that they are shown again and saved with the rest.
    ''' </summary>
    Dim Alt1Texts As New Dictionary(Of Integer, String())

    ''' <summary>
    ''' Sets up in order: the hour inputs first, then the block list and the sensitivity rows from
    ''' Form1's current volume, then the alternatives grid bound to EquipmentAltLines.
    ''' </summary>
    Private Sub frmAnalyzeEquipment_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Base volume for the sensitivity rows, which SetupSensitivityGrid scales from 1/16 to 16
        ' times.
        Dim Volume As Double = Form1.showVolume.Value
        If ThisProcessProps Is Nothing Then ThisProcessProps = New ProcessProps

        ' Apply license state: If player – hide AI; else enable.
        ToolStripAISuggest.Visible = LicenseState.HasAI
        ToolStripAIAnalytics.Visible = LicenseState.HasAI
        ' ---------------------------
        ' Initialize NumericUpDowns
        ' ---------------------------
        nudDays.Value = ThisProcessProps.WorkingDays
        ' NumericUpDown.Value throws for a value outside the control's Minimum and Maximum, so the
        ' stored settings must fall in those ranges. Each assignment also fires the ValueChanged
        ' handlers below.
        nudUtilization.Value = ThisProcessProps.PercentYield
        NudShifts.Value = ThisProcessProps.NumberOfShifts
        ' Available hours per unit: days × shifts × 8 hours × utilization %. With 250 days, 2
        ' shifts and 85 %, that is 250 × 2 × 8 × 0.85 = 3400. CalcUnits reads this label back with
        ' Val, so it must stay a plain number without separators.
        lblHours.Text = Math.Round(nudDays.Value * NudShifts.Value * 8 * nudUtilization.Value / 100, 0).ToString()

        ' ---------------------------
        ' Populate alternative information
        ' ---------------------------
        SetupComboBox()
        ' SetupSensitivityGrid is only called here, so the volume rows reflect the volume at load
        ' time.
        SetupSensitivityGrid(Volume)

        ' ---------------------------
        ' Set-up the alternatives
        ' ---------------------------
        If EquipmentAltLines Is Nothing Then EquipmentAltLines = New System.ComponentModel.BindingList(Of EquipmentAltLine)

        bs = New BindingSource With {.DataSource = EquipmentAltLines}
        dgvEquipmentAlternatives.AutoGenerateColumns = False ' we manage columns manually

        ' Map DataGridView columns (names) to the model’s properties
        clmBlock.DataPropertyName = "Block"
        clmMake.DataPropertyName = "Make"
        clmModel.DataPropertyName = "Model"
        clmType.DataPropertyName = "Type"
        clmImage.DataPropertyName = "Image"
        clmCost.DataPropertyName = "Cost"
        clmMaintenance.DataPropertyName = "Maint"
        clmLabor.DataPropertyName = "Labor"
        clmEnergy.DataPropertyName = "Energy"
        clmFootprint.DataPropertyName = "Footprint"
        clmCapacity.DataPropertyName = "Capacity"
        ' UpdateAlternativeData reads these rows back by column name (clmBlock, clmMake, …), not
        ' by property.
        dgvEquipmentAlternatives.DataSource = bs

        ' Prefs
        ' No new-row placeholder: under Mono, the first line saved beneath it throws.
        dgvEquipmentAlternatives.AllowUserToAddRows = False
        dgvEquipmentAlternatives.AllowUserToDeleteRows = True
        dgvEquipmentAlternatives.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2

        ' Optional: numeric formats & alignment for the price col
        clmCost.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        clmCost.DefaultCellStyle.Format = "$#,##0.00"
    End Sub

    ''' <summary>
    ''' Lists only the blocks between the first and last of Form1.blocks, labelled with a 1-based
    ''' number. With fewer than 3 blocks the list is left as it is. Blocks whose Tag isn't a
    ''' UnitProps are left out, but every listed number still matches its position, so blocks(2) is
    ''' always "Block 3".
    ''' </summary>
    Private Sub SetupComboBox()
        If Form1.blocks.Count >= 3 Then
            cboBlocks.Items.Clear()
            ' Loop through unit operations (skipping first and last)
            For i As Integer = 1 To Form1.blocks.Count - 2
                Dim blockProps As UnitProps = TryCast(Form1.blocks(i).Tag, UnitProps)
                If blockProps IsNot Nothing Then
                    ' The label's second word is the block number that
                    ' cboBlocks_SelectedIndexChanged parses back, so this format and that split
                    ' must change together.
                    cboBlocks.Items.Add($"Block {i + 1} - {blockProps.Name}")
                End If
            Next
            ' Set display text instead of SelectedIndex
            cboBlocks.Text = "Select Unit Operation"
        End If
    End Sub
    ''' <summary>
    ''' Builds a 17-column layout. Column 0 holds the volume, followed by four groups of four with
    ''' one column per alternative: units in 1–4, investment in 5–8, running expenses in 9–12 and
    ''' fully-loaded cost in 13–16. CalcUnits, MinGreen and the tooltip loop below all index by this
    ''' layout.
    ''' </summary>
    Private Sub SetupSensitivityGrid(currentVolume As Double)
        ' Clearing both first lets the method run again without doubling columns or rows.
        dgvSensitivity.Columns.Clear()
        dgvSensitivity.Rows.Clear()

        ' --- Production Volume column (not right-aligned) ---
        Dim colVolume As New DataGridViewTextBoxColumn With {
                .Name = "Volume",
                .HeaderText = "Production Volume (ton)"
        }
        dgvSensitivity.Columns.Add(colVolume)

        ' --- Define other columns (right-aligned) ---
        Dim columnSpecs As String() = {
                "Alt 1 # of Units", "Alt 2 # of Units", "Alt 3 # of Units", "Alt 4 # of Units",
                "Alt 1 Investment ($)", "Alt 2 Investment ($)", "Alt 3 Investment ($)", "Alt 4 Investment ($)",
                "Alt 1 Running Expenses ($)", "Alt 2 Running Expenses ($)", "Alt 3 Running Expenses ($)", "Alt 4 Running Expenses ($)",
                "Alt 1 Fully-Loaded Cost ($)", "Alt 2 Fully-Loaded Cost ($)", "Alt 3 Fully-Loaded Cost ($)", "Alt 4 Fully-Loaded Cost ($)"
        }

        For Each colName In columnSpecs
            Dim col As New DataGridViewTextBoxColumn With {
                    .Name = colName
            }
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvSensitivity.Columns.Add(col)
        Next

        ' --- Volume rows: 1/16x to 16x, doubling each step ---
        Dim rowVolume As Double
        ' Builds nine rows for exponents −4 to 4. With a volume of 100 they are 6.25, 12.5, 25,
        ' 50, 100, 200, 400, 800 and 1600 ton.
        For i As Integer = -4 To 4
            rowVolume = currentVolume * (2 ^ i)

            ' A scaled volume below 1 is raised to 1. With a volume of 8, the first row (0.5)
            ' shows 1 ton, and a volume of 0 gives nine rows of 1 ton.
            If rowVolume < 1 Then rowVolume = 1  ' Avoid zero/negative values

            Dim rowIndex As Integer = dgvSensitivity.Rows.Add()
            ' "#.##" has no group separator, so 1600 prints as "1600 ton" and CalcUnits can parse
            ' it back after dropping " ton". The decimal separator follows the current culture, as
            ' does that parse.
            dgvSensitivity.Rows(rowIndex).Cells(0).Value = rowVolume.ToString("#.##") & " ton"
        Next

        ' --- Column Settings: Width + Alignment ---
        For i As Integer = 0 To dgvSensitivity.ColumnCount - 1
            dgvSensitivity.Columns(i).Width = 80
            ' This sets every column to centered, including those right-aligned when they were
            ' added.
            dgvSensitivity.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvSensitivity.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' For alternative c, columns c + 4, c + 8 and c + 12 are its investment, running-expense
        ' and fully-loaded columns.
        For c As Integer = 1 To 4
            dgvSensitivity.Columns(c).HeaderCell.ToolTipText = "Number of units needed, based on total production hours required and the hours available on the equipment"
            dgvSensitivity.Columns(4 + c).HeaderCell.ToolTipText = "Investment is based on the installed cost of the equipment multiplied by the number of units needed"

            ' Running Expenses: (ANNUAL) cost of labor + maintenance + energy + facility
            ' - Represents out-of-pocket expenses for running the equipment throughout the year.
            ' - Sometimes called cash OPEX. 
            ' - This is very useful for comparing the running cost of the different alternatives - independant of investing alternatives.
            dgvSensitivity.Columns(8 + c).HeaderCell.ToolTipText =
            "Running Expenses are the cost of labor, maintenance, energy and footprint for the individual equipment" & vbCrLf &
            "Sometimes called cash OPEX, these are out-of-pocket expenses that occur every year." & vbCrLf &
            "They are very useful for comparing running cost of different equipment alternatives independent of investment structure."

            ' Fully-Loaded Cost: (ANNUAL) running expense + 10% depreciation (amortizing total investment over 10 years)
            ' - Represents the annual total cost of equipment ownership. 
            ' - Sometimes this is called the total cost of ownership (TCO) or manufacturing cost including depreciation. 
            ' - It is very useful for getting a complete picture of the expense of using individual equipment.
            dgvSensitivity.Columns(12 + c).HeaderCell.ToolTipText = "Fully-Loaded Cost are the Running Expenses + Depreciation. " & vbCrLf &
                "This is also called the Total Cost of Ownership (TCO) or Manufacturing Cost including Depreciation."
        Next

        ' --- Optional cosmetic tweaks ---
        dgvSensitivity.Columns(0).Width = 90
        dgvSensitivity.RowHeadersVisible = False

        ' Make the entire first column (volume) bold
        dgvSensitivity.Columns(0).DefaultCellStyle.Font = New Font(dgvSensitivity.Font, FontStyle.Bold)
    End Sub

    Private Sub cboBlocks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBlocks.SelectedIndexChanged
        ' This saves the previous block's Alt 2–4 textboxes, and keeps its Alt 1 texts, before
        ' CurrentBlock is reassigned below, because SaveAlternativeData keys its rows on
        ' CurrentBlock. Listed blocks start at number 2, so values of 0 or 1 mean nothing has been
        ' selected yet.
        If CurrentBlock > 1 Then
            SaveAlternativeData()  ' Save textboxes into dgvEquipmentAlternatives
            ' Snapshot of Alt 1 in GetAltGroup order, restored by UpdateAlternativeData and
            ' written to UnitProps on Save and Close.
            Alt1Texts(CurrentBlock) = GetAltGroup(1).Select(Function(tb) tb.Text).ToArray()
        End If

        ' Extract the block number safely
        Dim selectedText As String = cboBlocks.Text
        If Not String.IsNullOrWhiteSpace(selectedText) Then
            ' "Block 3 - Mixer" splits into "Block", "3", …. Any text whose second word isn't
            ' numeric is ignored and leaves CurrentBlock unchanged.
            Dim parts() As String = selectedText.Split(" "c)
            If parts.Length >= 2 AndAlso IsNumeric(parts(1)) Then
                CurrentBlock = CInt(parts(1))   ' Assign new block
                ' Calc, swap and AI suggest stay disabled until a valid block has been picked.
                ToolStripAISuggest.Enabled = True
                ToolStripCalc.Enabled = True
                ToolStripSwap.Enabled = True
                UpdateAlternativeData()         ' Load from grid into textboxes
                ' Earlier results are blanked because they were computed for the previous block's
                ' alternatives.
                ClearSensitivityValues()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills all four alternative groups for CurrentBlock: Alt 1 from the block's UnitProps or its
    ''' stored Alt1Texts, and Alts 2–4 from the grid rows tagged with this block. It then reloads
    ''' the four pictures. Alts 2–4 are blanked first so a block with fewer stored rows doesn't keep
    ''' the previous block's values.
    ''' </summary>
    Private Sub UpdateAlternativeData()
        ' CurrentBlock is at least 2 here, since this is only called after a listed block number
        ' has been parsed.
        Dim blockProps As UnitProps = TryCast(Form1.blocks(CurrentBlock - 1).Tag, UnitProps)

        If blockProps IsNot Nothing Then
            ' ALT 1 fixed from blockProps
            txtMake1.Text = blockProps.EquipmentMake
            txtModel1.Text = blockProps.EquipmentModel
            txtType1.Text = blockProps.EquipmentType
            txtImage1.Text = blockProps.ImagePath
            ' N0 and N1 add group separators (1,200), which CalcUnits strips and ParseDoubleOr
            ' accepts.
            txtCost1.Text = blockProps.EquipmentCost.ToString("N0")
            txtMaint1.Text = blockProps.EquipmentMaintenance.ToString("N0")
            txtLabor1.Text = blockProps.LaborCrew.ToString("N1")
            txtEnergy1.Text = blockProps.EquipmentEnergy.ToString("N1")
            txtFootprint1.Text = blockProps.EquipmentFootprint.ToString("N1")
            ' Alt 1 always comes from the block's own properties, never from the grid, unless the
            ' block was left earlier with Alt 1 texts not yet saved.
            txtCapacity1.Text = blockProps.EquipmentThroughput
            If Alt1Texts.ContainsKey(CurrentBlock) Then
                ' Restores by position, so the stored array order must match GetAltGroup(1).
                For j = 0 To Alt1Texts(CurrentBlock).Length - 1
                    GetAltGroup(1)(j).Text = Alt1Texts(CurrentBlock)(j)
                Next
            End If

            ' Clear Alt 2–4 fields
            Dim alt2to4 As New List(Of TextBox())
            ' Each group: Make, Model, Type, Image, Cost, Maint, Labor, Energy, Footprint, Capacity
            alt2to4.Add(New TextBox() {txtMake2, txtModel2, txtType2, txtImage2, txtCost2, txtMaint2, txtLabor2, txtEnergy2, txtFootprint2, txtCapacity2})
            alt2to4.Add(New TextBox() {txtMake3, txtModel3, txtType3, txtImage3, txtCost3, txtMaint3, txtLabor3, txtEnergy3, txtFootprint3, txtCapacity3})
            alt2to4.Add(New TextBox() {txtMake4, txtModel4, txtType4, txtImage4, txtCost4, txtMaint4, txtLabor4, txtEnergy4, txtFootprint4, txtCapacity4})

            For Each group In alt2to4
                For Each tb In group
                    tb.Text = ""
                Next
            Next

            ' Disposes the old pictures before new ones load, which releases their files.
            ClearEquipmentImages()

            ' Pull from DataGrid
            Dim rowsForThisBlock = dgvEquipmentAlternatives.Rows.Cast(Of DataGridViewRow)() _
                        .Where(Function(r) Not r.IsNewRow AndAlso r.Cells("clmBlock").Value IsNot Nothing AndAlso r.Cells("clmBlock").Value.ToString() = CurrentBlock.ToString()).ToList()

            ' At most three rows are used, in grid order: the first goes to Alt 2, the second to
            ' Alt 3 and the third to Alt 4. Any further rows for the block are not shown.
            For i = 0 To Math.Min(rowsForThisBlock.Count, 3) - 1
                Dim row = rowsForThisBlock(i)
                ' Order matches the textbox groups (Make … Capacity). A null cell gives Nothing,
                ' which shows as an empty textbox.
                Dim values = New String() {
                        row.Cells("clmMake").Value?.ToString(),
                        row.Cells("clmModel").Value?.ToString(),
                        row.Cells("clmType").Value?.ToString(),
                        row.Cells("clmImage").Value?.ToString(),
                        row.Cells("clmCost").Value?.ToString(),
                        row.Cells("clmMaintenance").Value?.ToString(),
                        row.Cells("clmLabor").Value?.ToString(),
                        row.Cells("clmEnergy").Value?.ToString(),
                        row.Cells("clmFootprint").Value?.ToString(),
                        row.Cells("clmCapacity").Value?.ToString()
                    }

                For j = 0 To values.Length - 1
                    alt2to4(i)(j).Text = values(j)
                Next
            Next

            ' A path that doesn't point to an existing file leaves its picture box empty after the
            ' clear above.
            UploadImage(txtImage1.Text, pcbEquip1)
            UploadImage(txtImage2.Text, pcbEquip2)
            UploadImage(txtImage3.Text, pcbEquip3)
            UploadImage(txtImage4.Text, pcbEquip4)
        End If
    End Sub

    ''' <summary>
    ''' Shows the image at filePath if the file exists. A missing file does nothing, and any load
    ''' error is caught and dropped, leaving the picture box as it was.
    ''' </summary>
    Private Sub UploadImage(filePath As String, pcb As PictureBox)
        Try
            If File.Exists(filePath) Then
                ' Disposing the old image releases the file that Image.FromFile holds open.
                If pcb.Image IsNot Nothing Then pcb.Image.Dispose()
                pcb.Image = Image.FromFile(filePath)
                pcb.SizeMode = PictureBoxSizeMode.Zoom
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces this block's rows in EquipmentAltLines with the current Alt 2–4 textboxes; rows of
    ''' other blocks are untouched, and Alt 1 is stored in UnitProps instead. A group is kept only
    ''' if any field has text, and kept groups are appended in order. So with Alt 2 empty and Alt 3
    ''' filled, Alt 3 is saved as the block's first row and reloads into Alt 2.
    ''' </summary>
    Private Sub SaveAlternativeData()
        ' bs.DataSource is EquipmentAltLines. If it isn't an IList(Of EquipmentAltLine), nothing
        ' is saved.
        Dim bl = TryCast(bs.DataSource, IList(Of EquipmentAltLine))
        If bl Is Nothing Then Exit Sub

        ' Remove any existing rows for this block
        For i As Integer = bl.Count - 1 To 0 Step -1
            If bl(i).Block = CurrentBlock.ToString() Then bl.RemoveAt(i)
        Next

        ' Add new ones (only if any field has text)
        Dim altGroups As New List(Of TextBox())
        altGroups.Add(New TextBox() {txtMake2, txtModel2, txtType2, txtImage2, txtCost2, txtMaint2, txtLabor2, txtEnergy2, txtFootprint2, txtCapacity2})
        altGroups.Add(New TextBox() {txtMake3, txtModel3, txtType3, txtImage3, txtCost3, txtMaint3, txtLabor3, txtEnergy3, txtFootprint3, txtCapacity3})
        altGroups.Add(New TextBox() {txtMake4, txtModel4, txtType4, txtImage4, txtCost4, txtMaint4, txtLabor4, txtEnergy4, txtFootprint4, txtCapacity4})

        For Each group In altGroups
            If group.Any(Function(tb) tb.Text.Trim() <> "") Then
                Dim line As New EquipmentAltLine With {
                    .Block = CurrentBlock.ToString(),
                    .Make = group(0).Text.Trim(),
                    .Model = group(1).Text.Trim(),
                    .Type = group(2).Text.Trim(),
                    .Image = group(3).Text.Trim(),
                    .Cost = group(4).Text.Trim(),
                    .Maint = group(5).Text.Trim(),
                    .Labor = group(6).Text.Trim(),
                    .Energy = group(7).Text.Trim(),
                    .Footprint = group(8).Text.Trim(),
                    .Capacity = group(9).Text.Trim()
                }
                bl.Add(line)
            End If
        Next

        ' ResetBindings(False) refreshes values only, since the list's item type is unchanged.
        bs.ResetBindings(False) ' notify the grid
    End Sub

    ''' <summary>
    ''' Disposing each image releases its file, and Invalidate redraws the box empty.
    ''' </summary>
    Private Sub ClearEquipmentImages()
        ' Clear all existing equipment images
        For Each pb As PictureBox In {pcbEquip1, pcbEquip2, pcbEquip3, pcbEquip4}
            If pb.Image IsNot Nothing Then
                pb.Image.Dispose()
                pb.Image = Nothing
            End If
            pb.Invalidate()
        Next
    End Sub

    ''' <summary>
    ''' Keeps column 0 (the volumes) and blanks every result value, so figures from an earlier block
    ''' aren't compared or exported.
    ''' </summary>
    Private Sub ClearSensitivityValues()
        For Each row As DataGridViewRow In dgvSensitivity.Rows
            If row.IsNewRow Then Continue For

            ' Start from column 1 (skip Volume), and up to col 16
            For col As Integer = 1 To dgvSensitivity.Columns.Count - 1
                row.Cells(col).Value = Nothing
            Next
        Next
    End Sub

    ''' <summary>
    ''' The new image is assigned before the old one is disposed, so the box never holds a disposed
    ''' image. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub LoadImage(ByVal txt As TextBox, ByVal pcb As PictureBox)
        Using ofd As New OpenFileDialog()
            ofd.Filter = "Image Files|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
            ofd.Title = "Select an Image"
            If ofd.ShowDialog() = DialogResult.OK Then
                txt.Text = ofd.FileName  ' Store the file path in the textbox
                Dim oldImage = pcb.Image
                pcb.Image = Image.FromFile(ofd.FileName)
                oldImage?.Dispose()
                pcb.SizeMode = PictureBoxSizeMode.Zoom
            End If
        End Using
    End Sub

    Private Sub btnBrowse2_Click(sender As Object, e As EventArgs) Handles btnBrowse2.Click
        LoadImage(txtImage2, pcbEquip2)
    End Sub

    Private Sub btnBrowse3_Click(sender As Object, e As EventArgs) Handles btnBrowse3.Click
        LoadImage(txtImage3, pcbEquip3)
    End Sub

    Private Sub btnBrowse4_Click(sender As Object, e As EventArgs) Handles btnBrowse4.Click
        LoadImage(txtImage4, pcbEquip4)
    End Sub

    ''' <summary>
    ''' Reloads the picture from whatever path is typed, and a blank or nonexistent path empties the
    ''' box. Unlike UploadImage, a load failure here is not caught.
    ''' </summary>
    Private Sub TryLoadImage(ByVal txt As TextBox, ByVal pcb As PictureBox)
        Dim imagePath As String = txt.Text.Trim()
        ' The picture shown is released once replaced, so its file is not left open.
        Dim oldImage = pcb.Image
        If File.Exists(imagePath) Then
            pcb.Image = Image.FromFile(imagePath)
            pcb.SizeMode = PictureBoxSizeMode.Zoom
        Else
            pcb.Image = Nothing
        End If
        oldImage?.Dispose()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the path box, so a typed or pasted path shows without using Browse.
    ''' </summary>
    Private Sub txtImage2_Leave(sender As Object, e As EventArgs) Handles txtImage2.Leave
        TryLoadImage(txtImage2, pcbEquip2)
    End Sub

    Private Sub txtImage3_Leave(sender As Object, e As EventArgs) Handles txtImage3.Leave
        TryLoadImage(txtImage3, pcbEquip3)
    End Sub

    Private Sub txtImage4_Leave(sender As Object, e As EventArgs) Handles txtImage4.Leave
        TryLoadImage(txtImage4, pcbEquip4)
    End Sub

    ''' <summary>
    ''' Fills the columns of all four alternatives, then highlights the cheapest positive value per
    ''' row in three shades: investment, running expenses and fully-loaded cost. The unit-count
    ''' columns are not highlighted. AI analytics is enabled only once results exist.
    ''' </summary>
    Private Sub ToolStripCalc_Click(sender As Object, e As EventArgs) Handles ToolStripCalc.Click
        For i As Integer = 1 To 4
            CalcUnits(i)
        Next i
        MinGreen(5, Color.LightGreen)
        MinGreen(9, Color.Green)
        MinGreen(13, Color.DarkGreen)
        ToolStripAIAnalytics.Enabled = True
    End Sub

    ''' <summary>
    ''' Computes one alternative's columns for every volume row. Capacity is in tons per hour, so
    ''' volume ÷ capacity gives the machine hours needed. Dividing that by the available hours per
    ''' unit and rounding up gives the unit count. Example: 1600 ton at 2 ton/hr is 800 hours, and
    ''' with 3400 hours available, Ceiling(800 / 3400) = 1 unit.
    ''' </summary>
    Private Sub CalcUnits(EqNum As Integer)
        ' Controls are looked up by name among GroupBox1's direct children, so the textboxes must
        ' keep names like txtCapacity1…txtCapacity4 and stay directly in that group box.
        Dim capacity As Double = Val(GroupBox1.Controls("txtCapacity" & EqNum).Text)
        ' Val stops at the first character it can't read, so the thousands separators from the N0 and
        ' N1 formatting are stripped before parsing; otherwise "1,200" would read as 1.
        Dim cost As Double = Val(GroupBox1.Controls("txtCost" & EqNum).Text.Replace(",", ""))
        Dim maintenance As Double = Val(GroupBox1.Controls("txtMaint" & EqNum).Text.Replace(",", ""))
        Dim labor As Double = Val(GroupBox1.Controls("txtLabor" & EqNum).Text.Replace(",", ""))
        Dim energy As Double = Val(GroupBox1.Controls("txtEnergy" & EqNum).Text.Replace(",", ""))
        Dim footprint As Double = Val(GroupBox1.Controls("txtFootprint" & EqNum).Text.Replace(",", ""))
        ' Val reads the leading number of the label, for example 3400.
        Dim availableHours As Double = Val(lblHours.Text)
        Dim rowVolume As Double
        Dim units As Double
        Dim investment As Double
        Dim expenses As Double
        For rowIndex As Integer = 0 To dgvSensitivity.Rows.Count - 1
            ' Parse volume from the first column (e.g., "50 ton" -> 50)
            Dim cellValue As String = CStr(dgvSensitivity.Rows(rowIndex).Cells(0).Value)
            ' A row is skipped when its volume can't be parsed or when the available hours or
            ' capacity is 0, which avoids dividing by zero. A skipped row's cells are left as they
            ' are.
            If cellValue IsNot Nothing AndAlso Double.TryParse(cellValue.Replace(" ton", ""), rowVolume) AndAlso
availableHours > 0 And capacity > 0 Then
                ' Calculate required machines
                units = rowVolume / capacity
                Dim roundedUnits = Math.Ceiling(units / availableHours)

                ' Calculate investment
                investment = roundedUnits * cost

                ' Calculate expenses (labor + maintenance + energy + footprint)
                dgvSensitivity.Rows(rowIndex).Cells(EqNum).Value = roundedUnits
                ' Written with group separators ("50,000"). MinGreen parses them back because
                ' Double.TryParse's default style allows thousands, and GetSensitivityCSV turns
                ' the commas into spaces.
                dgvSensitivity.Rows(rowIndex).Cells(EqNum + 4).Value = investment.ToString("#,#")
                ' Maintenance and footprint scale with the rounded unit count, while labor and
                ' energy scale with the unrounded machine hours. Example with 1 unit and 800
                ' hours, maintenance 2000, labor 2, LaborRate 25, energy 50, KWHrCost 0.1,
                ' footprint 10 and FacilityRent 100: 2000 + 2×800×25 + 50×800×0.1 + 10×100 =
                ' 47,000.
                expenses = maintenance * roundedUnits + labor * units * ThisProcessProps.LaborRate + energy * units * ThisProcessProps.KWHrCost + footprint * ThisProcessProps.FacilityRent * roundedUnits
                dgvSensitivity.Rows(rowIndex).Cells(EqNum + 8).Value = expenses.ToString("#,#")
                ' Adds a tenth of the investment per year, i.e. ten-year straight-line
                ' depreciation. Continuing the example with a 50,000 investment: 47,000 + 5,000 =
                ' 52,000.
                expenses += investment / 10
                dgvSensitivity.Rows(rowIndex).Cells(EqNum + 12).Value = expenses.ToString("#,#")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Highlights, in each row, the lowest positive value among the four columns starting at
    ''' firstcolumn, after resetting old highlights to white. Empty or unparsable cells are ignored.
    ''' Because the comparison is strict, a tie goes to the leftmost alternative, and a row with no
    ''' positive value stays all white.
    ''' </summary>
    Private Sub MinGreen(firstcolumn As Integer, GreenColor As Color)
        ' Determine the range of columns to analyze
        Dim col() As Integer = {firstcolumn, firstcolumn + 1, firstcolumn + 2, firstcolumn + 3}

        ' Clear previous highlights
        For Each row As DataGridViewRow In dgvSensitivity.Rows
            If row.IsNewRow Then Continue For
            For Each colIndex In col
                row.Cells(colIndex).Style.BackColor = Color.White
            Next
        Next

        ' Loop through each row and find the min non-zero value
        For Each row As DataGridViewRow In dgvSensitivity.Rows
            If row.IsNewRow Then Continue For

            Dim minValue As Double = Double.MaxValue
            Dim minCol As Integer = -1

            ' Check each column in the range
            For Each colIndex In col
                Dim cellValue As Double
                If Double.TryParse(Convert.ToString(row.Cells(colIndex).Value), cellValue) Then
                    If cellValue > 0 AndAlso cellValue < minValue Then
                        minValue = cellValue
                        minCol = colIndex
                    End If
                End If
            Next

            ' If we found a minimum, highlight it
            If minCol >= 0 Then
                row.Cells(minCol).Style.BackColor = GreenColor
            End If
        Next
    End Sub

    Private Sub GenerateEquipmentInsights()


    End Sub

    Private Sub AnalyzeCategory(categoryName As String, colIndexes As Integer())
        Dim prevGreenCol As Integer = -1

        For rowIndex As Integer = 0 To dgvSensitivity.Rows.Count - 1
            Dim rowVolume As Double
            Double.TryParse(If(dgvSensitivity.Rows(rowIndex).Cells(0).Value, "").ToString().Replace(" ton", "").Trim(), rowVolume)
            If rowVolume <= 0 Then Continue For

            Dim values As New List(Of Double)

            For Each colIdx As Integer In colIndexes
                Dim cellValue = dgvSensitivity.Rows(rowIndex).Cells(colIdx).Value
                Dim val As Double
                If cellValue IsNot Nothing AndAlso Double.TryParse(cellValue.ToString(), val) AndAlso val > 0 Then
                    values.Add(val)
                Else
                    values.Add(Double.MaxValue) ' Treat invalid or zero as non-min candidates
                End If
            Next

            ' Skip row if all values were invalid (e.g., capacity = 0)
            If values.All(Function(v) v = Double.MaxValue) Then Continue For

            ' Find index of min value
            Dim minIndex As Integer = values.IndexOf(values.Min) + 1

            ' Track trend shift
            If prevGreenCol = -1 Then
                prevGreenCol = minIndex
            ElseIf minIndex <> prevGreenCol Then
                prevGreenCol = minIndex
            End If
        Next
    End Sub

    ' Opportunity to update automatically if the NumericUpDowns change
    Private Sub nudUtilization_ValueChanged(sender As Object, e As EventArgs) Handles nudUtilization.ValueChanged
        ' Uses the same hours formula as Load, so all three handlers must be kept in step with it.
        lblHours.Text = Math.Round(nudDays.Value * NudShifts.Value * 8 * nudUtilization.Value / 100, 0).ToString()
    End Sub

    Private Sub NudShifts_ValueChanged(sender As Object, e As EventArgs) Handles NudShifts.ValueChanged
        lblHours.Text = Math.Round(nudDays.Value * NudShifts.Value * 8 * nudUtilization.Value / 100, 0).ToString()
    End Sub

    Private Sub nudDays_ValueChanged(sender As Object, e As EventArgs) Handles nudDays.ValueChanged
        lblHours.Text = Math.Round(nudDays.Value * NudShifts.Value * 8 * nudUtilization.Value / 100, 0).ToString()
    End Sub

    ''' <summary>
    ''' Passes the sensitivity table as CSV text to frmAIInsights. Show opens it modeless, so this
    ''' form stays usable.
    ''' </summary>
    Private Sub ToolStripAIAnalytics_Click(sender As Object, e As EventArgs) Handles ToolStripAIAnalytics.Click
        Dim csvData As String = GetSensitivityCSV()
        Dim insightsForm As New frmAIInsights(csvData)
        insightsForm.Show()
    End Sub

    ''' <summary>
    ''' Sends the block's saved properties, an Alt 1 summary and the ingredient and product lists to
    ''' frmAIInsights. TargetForm = Me gives that form a reference back to this one.
    ''' </summary>
    Private Sub ToolStripAISuggest_Click(sender As Object, e As EventArgs) Handles ToolStripAISuggest.Click
        ' Select the current block (existing method)
        Dim blockInfo As String = GetSelectedBlockInfo()
        Dim equipmentSummary As String = GetCurrentEquipmentSummary()

        ' Get internal input and output material data from the selected block
        Dim inputMaterials As String = GetBlockIngredients()
        Dim outputMaterials As String = GetBlockProducts()

        ' Call the AI form with block, equipment, and material data
        Dim suggestForm As New frmAIInsights(blockInfo, equipmentSummary, inputMaterials, outputMaterials) With {
            .TargetForm = Me
        }
        suggestForm.Show()
    End Sub

    ''' <summary>
    ''' Describes the selected block from its UnitProps, i.e. its saved values rather than any
    ''' unsaved edits in the Alt 1 textboxes.
    ''' </summary>
    Private Function GetSelectedBlockInfo() As String
        If CurrentBlock < 0 OrElse CurrentBlock >= Form1.blocks.Count Then
            Return "No block selected."
        End If

        Dim blockProps As UnitProps = TryCast(Form1.blocks(CurrentBlock - 1).Tag, UnitProps)

        If blockProps Is Nothing Then Return "Block information not available."

        Dim sb As New Text.StringBuilder()
        sb.AppendLine($"Block {CurrentBlock}: {blockProps.Name}")
        sb.AppendLine($"Operation: {blockProps.Operation}")
        sb.AppendLine($"Type: {blockProps.EquipmentType}")
        sb.AppendLine($"Capacity: {blockProps.EquipmentThroughput} ton/hr")
        sb.AppendLine($"Energy: {blockProps.EquipmentEnergy} kWh")
        sb.AppendLine($"Footprint: {blockProps.EquipmentFootprint} m²")
        sb.AppendLine($"Labor: {blockProps.LaborCrew} people/shift")
        sb.AppendLine($"Maintenance: {blockProps.EquipmentMaintenance} $/yr")
        sb.AppendLine($"Cost: {blockProps.EquipmentCost} $")
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Reads UnitProps, so Alt 1 edits not yet written by SaveAlt1ToProps are not included.
    ''' </summary>
    Private Function GetCurrentEquipmentSummary() As String
        If CurrentBlock < 0 OrElse CurrentBlock >= Form1.blocks.Count Then
            Return "No equipment selected."
        End If

        Dim blockProps As UnitProps = TryCast(Form1.blocks(CurrentBlock - 1).Tag, UnitProps)
        If blockProps Is Nothing Then Return "Equipment information not available."

        Dim sb As New Text.StringBuilder()
        sb.AppendLine("ALT 1 – Current Equipment:")
        sb.AppendLine($"Make: {blockProps.EquipmentMake}")
        sb.AppendLine($"Model: {blockProps.EquipmentModel}")
        sb.AppendLine($"Type: {blockProps.EquipmentType}")
        sb.AppendLine($"Investment: {blockProps.EquipmentCost} $")
        sb.AppendLine($"Annual Maintenance: {blockProps.EquipmentMaintenance} $/yr")
        sb.AppendLine($"Energy: {blockProps.EquipmentEnergy} kWh")
        sb.AppendLine($"Labor: {blockProps.LaborCrew} people/shift")
        sb.AppendLine($"Footprint: {blockProps.EquipmentFootprint} m²")
        sb.AppendLine($"Capacity: {blockProps.EquipmentThroughput} ton/hr")

        Return sb.ToString()
    End Function

    ' Get ingredients (inputs) for the currently selected block
    Private Function GetBlockIngredients() As String
        ' Returns a heading followed by one bullet per ingredient, or a notice line when there is
        ' no data. An exception while reading is reported as a text line rather than thrown.
        Dim sb As New Text.StringBuilder()
        sb.AppendLine("Ingredients (input materials):")

        Try
            ' Form1 has the ingredient properties for this block
            Dim blockIngredients = Form1.ingredientProps

            ' Nothing here is indexed by CurrentBlock; the whole ingredient list of
            ' Form1.ingredientProps is written out.
            If blockIngredients Is Nothing OrElse blockIngredients.IngredientLine Is Nothing OrElse blockIngredients.IngredientLine.Count = 0 Then
                sb.AppendLine("No ingredient data available.")
                Return sb.ToString()
            End If

            For Each line In blockIngredients.IngredientLine
                ' C0 formats the cost as currency with no decimals in the current culture. Notes
                ' are appended only when a comment is present.
                sb.AppendLine($"• {line.IngredientName} (#{line.IngredientNumber}) – {line.IngredientPercent}% " &
                          $"Cost: {line.IngredientCost:C0} " &
                          $"{If(String.IsNullOrWhiteSpace(line.IngredientComment), "", $"Notes: {line.IngredientComment}")}")
            Next
        Catch ex As Exception
            sb.AppendLine("Error retrieving ingredients: " & ex.Message)
        End Try

        Return sb.ToString()
    End Function

    ' Get products (outputs) for the currently selected block
    Private Function GetBlockProducts() As String
        ' Mirrors GetBlockIngredients for Form1.productProps: a heading, one bullet per product,
        ' or a notice when there is no data or reading fails.
        Dim sb As New Text.StringBuilder()
        sb.AppendLine("Products (output materials):")

        Try
            Dim blockProducts = Form1.productProps

            If blockProducts Is Nothing OrElse blockProducts.ProductLines Is Nothing OrElse blockProducts.ProductLines.Count = 0 Then
                sb.AppendLine("No product data available.")
                Return sb.ToString()
            End If

            For Each line In blockProducts.ProductLines
                sb.AppendLine($"• {line.ProductName} (#{line.ProductNumber}) – {line.Percent}% " &
                          $"Value: {line.Value:C0} " &
                          $"{If(String.IsNullOrWhiteSpace(line.Comment), "", $"Notes: {line.Comment}")}")
            Next
        Catch ex As Exception
            sb.AppendLine("Error retrieving products: " & ex.Message)
        End Try

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Writes a header line, then one line per row. Commas inside cell values, such as the group
    ''' separators from CalcUnits, become spaces so each value stays in its own field: "50,000" is
    ''' written as "50 000". Empty cells become empty fields.
    ''' </summary>
    Private Function GetSensitivityCSV() As String
        Dim sb As New StringBuilder()

        ' Get headers
        Dim headers = dgvSensitivity.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)
        sb.AppendLine(String.Join(",", headers))

        ' Get rows
        For Each row As DataGridViewRow In dgvSensitivity.Rows
            If row.IsNewRow Then Continue For
            Dim cells = row.Cells.Cast(Of DataGridViewCell).Select(Function(c) (If(c.Value, "").ToString().Replace(",", " ")))
            sb.AppendLine(String.Join(",", cells))
        Next

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Public entry for filling Alt 2, 3 or 4 from a TEAAlternative; any other number does nothing.
    ''' The image path and picture are not touched. Nothing is saved until the block changes or the
    ''' form closes.
    ''' </summary>
    Public Sub FillAlternative(targetAlt As Integer, a As TEAAlternative)
        Select Case targetAlt
            Case 2
                txtMake2.Text = a.Make : txtModel2.Text = a.Model
                txtType2.Text = a.Type
                txtCost2.Text = a.Cost : txtMaint2.Text = a.Maint : txtLabor2.Text = a.Labor
                txtEnergy2.Text = a.Energy : txtFootprint2.Text = a.Footprint
                txtCapacity2.Text = a.Capacity

            Case 3
                txtMake3.Text = a.Make : txtModel3.Text = a.Model
                txtType3.Text = a.Type
                txtCost3.Text = a.Cost : txtMaint3.Text = a.Maint : txtLabor3.Text = a.Labor
                txtEnergy3.Text = a.Energy : txtFootprint3.Text = a.Footprint
                txtCapacity3.Text = a.Capacity

            Case 4
                txtMake4.Text = a.Make : txtModel4.Text = a.Model
                txtType4.Text = a.Type
                txtCost4.Text = a.Cost : txtMaint4.Text = a.Maint : txtLabor4.Text = a.Labor
                txtEnergy4.Text = a.Energy : txtFootprint4.Text = a.Footprint
                txtCapacity4.Text = a.Capacity

        End Select
    End Sub

    Public Sub RefreshAlternativeSummaries()

    End Sub

    ''' <summary>
    ''' Returns the ten textboxes of an alternative in the fixed order Make, Model, Type, Image,
    ''' Cost, Maint, Labor, Energy, Footprint, Capacity, which SaveAlternativeData and
    ''' UpdateAlternativeData also follow. Numbers outside 1–4 give Nothing. The arrays are new on
    ''' each call but hold the same controls.
    ''' </summary>
    Private Function GetAltGroup(altNo As Integer) As TextBox()
        ' Returns the textbox group for the given alternative number (1–4)
        Dim altGroups As New List(Of TextBox())

        altGroups.Add(New TextBox() {txtMake2, txtModel2, txtType2, txtImage2, txtCost2, txtMaint2, txtLabor2, txtEnergy2, txtFootprint2, txtCapacity2})
        altGroups.Add(New TextBox() {txtMake3, txtModel3, txtType3, txtImage3, txtCost3, txtMaint3, txtLabor3, txtEnergy3, txtFootprint3, txtCapacity3})
        altGroups.Add(New TextBox() {txtMake4, txtModel4, txtType4, txtImage4, txtCost4, txtMaint4, txtLabor4, txtEnergy4, txtFootprint4, txtCapacity4})

        If altNo = 1 Then
            Return New TextBox() {txtMake1, txtModel1, txtType1, txtImage1, txtCost1, txtMaint1, txtLabor1, txtEnergy1, txtFootprint1, txtCapacity1}
        Else
            Dim idx = altNo - 2
            If idx < 0 OrElse idx >= altGroups.Count Then Return Nothing
            Return altGroups(idx)
        End If
    End Function

    ''' <summary>
    ''' Indexes 0 and 1 are Make and Model in GetAltGroup order. A Nothing group, as returned for an
    ''' unknown alternative number, counts as empty.
    ''' </summary>
    Private Function HasMakeOrModel(tbGroup As TextBox()) As Boolean
        ' Require at least Make or Model to be filled
        If tbGroup Is Nothing OrElse tbGroup.Length < 2 Then Return False
        Return (Not String.IsNullOrWhiteSpace(tbGroup(0).Text)) OrElse (Not String.IsNullOrWhiteSpace(tbGroup(1).Text))
    End Function

    ''' <summary>
    ''' Swaps only Text, position by position, so both groups must share GetAltGroup order. Pictures
    ''' are not reloaded.
    ''' </summary>
    Private Sub SwapTextboxGroups(groupA As TextBox(), groupB As TextBox())
        For i = 0 To Math.Min(groupA.Length, groupB.Length) - 1
            Dim temp = groupA(i).Text
            groupA(i).Text = groupB(i).Text
            groupB(i).Text = temp
        Next
    End Sub

    ''' <summary>
    ''' Exchanges Alt 1 with Alt 2, 3 or 4 in the textboxes only. Only the target is checked for a
    ''' Make or Model, so an empty Alt 1 can be swapped into a filled slot. The swap reaches
    ''' UnitProps through Alt1Texts or Save and Close, and reaches EquipmentAltLines through
    ''' SaveAlternativeData.
    ''' </summary>
    Private Sub SwapAlt1With(altNo As Integer)
        Try
            ' Get groups
            Dim alt1 = GetAltGroup(1)
            Dim altTarget = GetAltGroup(altNo)

            ' Validate data existence
            If Not HasMakeOrModel(altTarget) Then
                MessageBox.Show($"Alt {altNo} must have at least Make or Model before swapping.", "Missing Data",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Swap
            SwapTextboxGroups(alt1, altTarget)

            MessageBox.Show($"Swapped Alt 1 with Alt {altNo}.", "Swap Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Swap failed: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SwapWithAlt2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapWithAlt2ToolStripMenuItem.Click
        SwapAlt1With(2)
    End Sub

    Private Sub SwapWithAlt3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapWithAlt3ToolStripMenuItem.Click
        SwapAlt1With(3)
    End Sub

    Private Sub SwapWithAlt4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapWithAlt4ToolStripMenuItem.Click
        SwapAlt1With(4)
    End Sub

    Private Sub ToolStripExcelExport_Click(sender As Object, e As EventArgs) Handles ToolStripExcelExport.Click
        OfficeConnection.ExportGridClosedXml(dgvSensitivity, "Equipment Alternatives Copms", Nothing)
    End Sub

    Private Sub ToolStripPowerPointExport_Click(sender As Object, e As EventArgs) Handles ToolStripPowerPointExport.Click
        OfficeConnection.ExportToPowerPoint("Equipment Alternatives Copms", dgvSensitivity, Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Commits pending edits, then writes Alt 1 to UnitProps, first for every block in Alt1Texts
    ''' and then for the shown block. It closes with OK, and FormClosing then stores Alts 2–4.
    ''' </summary>
    Private Sub ToolStripCloseSave_Click(sender As Object, e As EventArgs) Handles ToolStripCloseSave.Click
        ' Validate commits the focused control, so a value typed just before clicking is included.
        Validate()
        dgvEquipmentAlternatives.EndEdit()
        bs?.EndEdit()

        ' Save Alt 1 to Form1.blocks and ThisProcessProps (as needed), for each block left
        ' earlier as it was left there, then for the block shown.
        Dim shownBlock = CurrentBlock, shownTexts = GetAltGroup(1).Select(Function(tb) tb.Text).ToArray()
        For Each kv In Alt1Texts
            CurrentBlock = kv.Key
            For j = 0 To kv.Value.Length - 1 : GetAltGroup(1)(j).Text = kv.Value(j) : Next
            SaveAlt1ToProps()
        Next
        ' CurrentBlock and the textboxes must be restored before Close, because FormClosing calls
        ' SaveAlternativeData keyed on CurrentBlock.
        CurrentBlock = shownBlock
        For j = 0 To shownTexts.Length - 1 : GetAltGroup(1)(j).Text = shownTexts(j) : Next
        SaveAlt1ToProps()

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub ToolStripCloseNoSave_Click(sender As Object, e As EventArgs) Handles ToolStripCloseNoSave.Click
        ' Cancel skips writing Alt 1, but FormClosing still runs SaveAlternativeData, so the shown
        ' block's Alt 2–4 textboxes reach EquipmentAltLines either way.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, including Cancel and the window's close box.
    ''' </summary>
    Private Sub frmAnalyzeEquipment_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveAlternativeData()
    End Sub

    ''' <summary>
    ''' Returns the number typed in tb, or existing when the box is blank or nothing parses, so
    ''' clearing a field keeps the old value. Example under en-US: "4,200.00 USD" fails both culture
    ''' parses, is stripped to "4,200.00" and reads as 4200.
    ''' </summary>
    Private Function ParseDoubleOr(existing As Double, tb As TextBox) As Double
        Dim s = If(tb.Text, "").Trim()

        If s = "" Then Return existing

        Dim d As Double
        ' Try the current culture first (handles "1,234.56" in en-US or "1.234,56" in de-DE)
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then Return d

        ' Fallback: invariant (for things like "1234.56")
        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, d) Then Return d

        ' Last resort: strip anything not digit/comma/dot/minus (e.g., "4 200", "4,200.00 USD")
        s = Regex.Replace(s, "[^\d\.,\-]", "")

        If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, d) Then Return d

        Return existing
    End Function

    ' Save Alt 1 to Form object
    Private Sub SaveAlt1ToProps()
        ' 0 means no block was picked, so nothing is written.
        If CurrentBlock = 0 Then Exit Sub
        Dim blockProps As UnitProps = TryCast(Form1.blocks(CurrentBlock - 1).Tag, UnitProps)

        If blockProps IsNot Nothing Then

            blockProps.EquipmentMake = txtMake1.Text.Trim()
            blockProps.EquipmentModel = txtModel1.Text.Trim()
            blockProps.EquipmentType = txtType1.Text.Trim()
            blockProps.ImagePath = txtImage1.Text.Trim()
            ' Text fields are overwritten even when blank, while numeric fields fall back to their
            ' current value through ParseDoubleOr.
            blockProps.EquipmentCost = ParseDoubleOr(blockProps.EquipmentCost, txtCost1)
            blockProps.EquipmentMaintenance = ParseDoubleOr(blockProps.EquipmentMaintenance, txtMaint1)
            blockProps.LaborCrew = ParseDoubleOr(blockProps.LaborCrew, txtLabor1)
            blockProps.EquipmentEnergy = ParseDoubleOr(blockProps.EquipmentEnergy, txtEnergy1)
            blockProps.EquipmentFootprint = ParseDoubleOr(blockProps.EquipmentFootprint, txtFootprint1)
            blockProps.EquipmentThroughput = ParseDoubleOr(blockProps.EquipmentThroughput, txtCapacity1)
        End If
    End Sub

    Private Sub ToolStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
End Class
