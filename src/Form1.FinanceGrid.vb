' Builds the finance grid (dgvFinance) as a profit-and-loss statement running from revenue through
' COGS, gross profit and margin, OPEX and depreciation down to operating profit and margin. The
' headline amounts come from the form's fields (Revenue, COGS, GrossProfit and the rest), and none
' are summed here. AddExpense records itemised ExpenseItem entries per category in
' CategoryExpenses. When PnLDetailsStatus is set, UpdateFinanceGrid lists those entries as
' indented rows under the matching line, and every row passes through AddFinanceRow for formatting
' and styling. The rest checks block material balances, gates the investor hub on there being
' data, and supplies equipment-type choices for property editing.
Imports System.Text.Json
Imports System.IO
Imports System.Net.Http
Imports System.ComponentModel
Imports OpenAI
Imports OpenAI.Chat

Imports ClosedXML.Excel
Imports System.Net.Mime.MediaTypeNames


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' AnnualProductionVolume is used only for the optional PLItem lines, where the fixed part is
    ''' scaled by 1000 and the variable part by volume. For example, PLItem1Fixed 5, PLItem1Var 0.5
    ''' and a volume of 2000 give 5000 + 1000 = 6000.
    ''' </summary>
    Private Sub UpdateFinanceGrid(AnnualProductionVolume As Double)
        'always start fresh here
        dgvFinance.Rows.Clear()
        ' Because the description contains "Revenue", AddFinanceRow also bolds the amount cell,
        ' not just the label.
        AddFinanceRow("Revenue", Revenue,
             Color.DarkGreen, Color.Green, True, $"The total income generated from the sale of finished products, {vbCrLf}calculated as sales volume multiplied by unit selling price, before deducting any costs or expenses.")
        ' Detail rows appear only when PnLDetailsStatus is on; otherwise only the category totals
        ' are shown.
        If PnLDetailsStatus Then
            If CategoryExpenses.ContainsKey("Revenue") Then
                ' AsEnumerable forces LINQ's Reverse, which yields the items last-added first
                ' without reordering the stored list; List's own Reverse would flip it in place on
                ' every refresh.
                For Each expense In CategoryExpenses("Revenue").AsEnumerable.Reverse
                    ' Only entries with a block number of zero or more get the "in Block" suffix;
                    ' the rest show their description alone.
                    If expense.BlockNumber >= 0 Then
                        AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                    Else
                        AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                    End If
                Next
            End If
        End If

        ' An amount of -1 is the sentinel AddFinanceRow turns into a blank cell, making this a
        ' spacer row.
        AddFinanceRow(" ", -1, Color.Black, Color.Red)
        'Start adding COGS accounts
        AddFinanceRow("Cost of Goods Sold (COGS):", -1, Color.Black, Color.Red, True, $"The total direct costs of producing finished products, {vbCrLf}including ingredients, packaging, direct labor, and utilities{vbCrLf}but excluding overhead, depreciation, distribution, R&D, and SG&A expenses.")
        'Ingredients
        AddFinanceRow("Raw materials", Ingredients, Color.Black, Color.Red, True, "All product ingredients and other materials used in the process, " & vbCrLf &
                      "including consumables, cleaning agents, and processing aids.")
        ' Ingredient details are keyed by the IngredientsOperation value rather than a literal, so
        ' that key must equal the category given to AddExpense for ingredient costs.
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey(IngredientsOperation) Then
            For Each expense In CategoryExpenses(IngredientsOperation).AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        'Packaging
        AddFinanceRow("Packaging Materials", PackagingMaterial, Color.Black, Color.Red, True, "The cost of all primary, secondary, and tertiary materials " & vbCrLf &
                      "used to pack the finished product (e.g., films, bags, cartons, corrugated cases, tins).")
        ' Each literal category key here must match the category string passed to AddExpense
        ' exactly, or its details never show.
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Packaging") Then
            For Each expense In CategoryExpenses("Packaging").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        'Waste
        AddFinanceRow("Waste", Waste, Color.Black, Color.Red, True, "The portion of materials lost or discarded during production" & vbCrLf &
                      " (e.g., start-up losses, off-spec product, wrappers, washdown residues) and the associated cost of removal or disposal." & vbCrLf &
                      "  Calculated from the mass balance, divided into liquid and solid waste.")
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Waste") Then
            For Each expense In CategoryExpenses("Waste").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        'Labor
        AddFinanceRow("Direct Labor", Labor, Color.Black, Color.Red, True, "Wages, benefits, and related payroll taxes for employees directly involved in production.")
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Direct Labor") Then
            For Each expense In CategoryExpenses("Direct Labor").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If
        'Utilities
        AddFinanceRow("Utilities", Utilities, Color.Black, Color.Red, True, "Total energy consumption by the process in kW, and based on the cost per kWh of electricity." & vbCrLf)
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Utilities") Then
            For Each expense In CategoryExpenses("Utilities").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        'Add extra COGS items
        If processProps.PLItem1Name <> "" Then AddFinanceRow(processProps.PLItem1Name, processProps.PLItem1Fixed * 1000 + (AnnualProductionVolume * processProps.PLItem1Var), Color.Black, Color.Red, True)
        ' The two extra COGS lines appear only when a name is set; an empty name hides the line
        ' whatever its amounts are.
        If processProps.PLItem2Name <> "" Then AddFinanceRow(processProps.PLItem2Name, processProps.PLItem2Fixed * 1000 + (AnnualProductionVolume * processProps.PLItem2Var), Color.Black, Color.Red, True)

        ' The displayed total is the COGS field itself, not a sum of the rows printed above it.
        AddFinanceRow("Total COGS", COGS, Color.Black, Color.Red, True)
        AddFinanceRow("Gross Profit", GrossProfit, Color.Black, Color.Green, True, $"The earnings remaining after deducting the Cost of Goods Sold (COGS) from net revenue,  {vbCrLf}" &
                      "calculated as net revenue minus all variable and fixed costs described above")
        ' The "Margin" in the description makes AddFinanceRow print a percentage, so GrossMargin
        ' is read as a fraction: 0.25 shows as "25.0%".
        AddFinanceRow("Gross Margin", GrossMargin, Color.Black, Color.Green, True, "The difference between revenue and COGS, expressed as a percentage of revenue. " & vbCrLf &
                       " It is calculated by dividing gross profit by revenue.")

        ' Spacer between the COGS and OPEX sections.
        AddFinanceRow(" ", -1, Color.Black, Color.Red)
        'start expense important but not production. Fixed
        AddFinanceRow("Operating Expenses (OPEX):", -1, Color.Black, Color.Red, True, $"The total indirect manufacturing costs, {vbCrLf}including depreciation, facilities, maintenance and overhead{vbCrLf}, but excluding distribution, R&D, and SG&A expenses.")

        ' Overhead details use the "Overhead" key although the row is labelled "Manufacturing
        ' Overhead".
        AddFinanceRow("Manufacturing Overhead", Overhead, Color.Black, Color.Red, True, "Indirect costs incurred during production that cannot be directly attributed to the product. " & vbCrLf &
                      "MOH includes maintenance, indirect labor (e.g., security, janitorial services, machine repair, plant management, and quality inspection), and other indirect expenses." & vbCrLf)
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Overhead") Then
            For Each expense In CategoryExpenses("Overhead").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        'Facility
        AddFinanceRow("Facilities", Facility, Color.Black, Color.Red, True, "The cost of providing and maintaining the physical plant space required for production, " & vbCrLf &
                      "including buildings depreciation, rent, insurance, property taxes, and general utilities.")
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Facilities") Then
            For Each expense In CategoryExpenses("Facilities").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        'Add extra OPEX items (all assumed to be in grid unless in xml file)
        If processProps.PLItem3Name <> "" Then AddFinanceRow(processProps.PLItem3Name, processProps.PLItem3Fixed * 1000 + (AnnualProductionVolume * processProps.PLItem3Var), Color.Black, Color.Red, True)
        ' Same fixed-times-1000 plus volume-times-variable rule as the extra COGS lines, shown
        ' only when the name is non-empty.
        If processProps.PLItem4Name <> "" Then AddFinanceRow(processProps.PLItem4Name, processProps.PLItem4Fixed * 1000 + (AnnualProductionVolume * processProps.PLItem4Var), Color.Black, Color.Red, True)
        ' Total OPEX is printed before the Depreciation row and comes straight from the
        ' OperatingExpenses field.
        AddFinanceRow("Total OPEX", OperatingExpenses, Color.Black, Color.Red, True)

        'These are simply fixed tooltip comments they don't interact with xml or gridview
        AddFinanceRow("Depreciation", Depreciation, Color.Black, Color.Red, True, $"The allocation of costs for equipment and/or buildings over multiple years, classified as a fixed cost. {vbCrLf}" &
                      "Depreciation schedules are set by the IRS for tax purposes, typically spanning 10 years")
        ' Depreciation details are listed under their own row, after the OPEX total.
        If PnLDetailsStatus AndAlso CategoryExpenses.ContainsKey("Depreciation") Then
            For Each expense In CategoryExpenses("Depreciation").AsEnumerable.Reverse
                If expense.BlockNumber >= 0 Then
                    AddFinanceRow("  " & expense.Description & " in Block " & expense.BlockNumber, expense.Amount, Color.Black, Color.Black, False)
                Else
                    AddFinanceRow("  " & expense.Description, expense.Amount, Color.Black, Color.Black, False)
                End If
            Next
        End If

        ' Taken from the OperatingProfit field rather than computed from the rows shown.
        AddFinanceRow("Operating Profit", OperatingProfit, Color.Black, Color.Green, True, $"The earnings remaining after deducting the Cost of Goods Sold and Operating Expenses from net revenue,  {vbCrLf}" &
                      "calculated as net revenue minus all variable and fixed costs described above")
        ' Printed as a percentage like Gross Margin, and blank when Revenue is not positive.
        AddFinanceRow("Operating Margin", OperatingMargin, Color.Black, Color.Green, True, "Operating Profit divided by revenue.")
    End Sub

    ''' <summary>
    ''' Zero amounts are dropped so they never produce empty detail rows, while negative amounts are
    ''' kept. The list for a category is created on first use, and repeat descriptions are simply
    ''' appended. Nothing here clears CategoryExpenses, so entries build up until it is reset.
    ''' </summary>
    Private Sub AddExpense(category As String, desc As String, amount As Double, operation As String, Optional blockNo As Integer? = Nothing)
        If amount = 0 Then Exit Sub
        'If block number is nothing, then its not block related and should not be listed as such
        If Not CategoryExpenses.ContainsKey(category) Then
            CategoryExpenses(category) = New List(Of ExpenseItem)
        End If
        CategoryExpenses(category).Add(New ExpenseItem With {.Description = desc, .BlockNumber = blockNo, .Amount = amount, .Operation = operation})
    End Sub

    ''' <summary>
    ''' Formats one two-cell row (description, amount) with its colours, boldness and optional
    ''' tooltip; every line of the statement goes through here.
    ''' </summary>
    Private Sub AddFinanceRow(dscrip As String, amnt As Double, dscripcolor As Color, amntcolor As Color, Optional bold As Boolean = False, Optional tooltip As String = "")
        ' The default is currency, for example 1234.5 becomes "$1,234.50" and -1234.5 becomes
        ' "-$1,234.50".
        Dim toadd As String = amnt.ToString("$#,##0.00")
        ' Any description containing "Margin" switches to a percentage, including detail or
        ' extra-item names that happen to contain the word. With zero or negative Revenue the cell
        ' is left empty.
        If dscrip.Contains("Margin") Then
            If Revenue > 0 Then
                toadd = amnt.ToString("0.0%")
            Else
                toadd = ""
            End If
        End If
        ' This check comes after the formatting, so -1 blanks the cell in both currency and
        ' percentage cases; an actual amount of exactly -1 also shows blank.
        If amnt = -1 Then toadd = ""
        ' Rows.Add returns the new row's index, which the styling below uses; column 0 holds the
        ' description and column 1 the amount.
        Dim rowIndex = dgvFinance.Rows.Add(dscrip, toadd)
        dgvFinance.Rows(rowIndex).Cells(0).Style.ForeColor = dscripcolor
        dgvFinance.Rows(rowIndex).Cells(1).Style.ForeColor = amntcolor
        If bold Then
            ' Bold always applies to the label, but the amount is bolded only for key lines. For
            ' example, "Raw materials" gets a bold label with a normal amount, while "Gross
            ' Profit" and "Total COGS" are bold in both cells.
            dgvFinance.Rows(rowIndex).Cells(0).Style.Font = New System.Drawing.Font(dgvFinance.Font, FontStyle.Bold)
            If dscrip.Contains("Total") OrElse dscrip.Contains("Revenue") OrElse dscrip.Contains("Gross") OrElse dscrip.Contains("Operating") Then
                dgvFinance.Rows(rowIndex).Cells(1).Style.Font = New System.Drawing.Font(dgvFinance.Font, FontStyle.Bold)
            End If
        End If
        ' The tooltip goes on the description cell only.
        If tooltip <> "" Then dgvFinance.Rows(rowIndex).Cells(0).ToolTipText = tooltip
    End Sub

    ''' <summary>
    ''' Returns one message per block whose output percentages do not add up to 100; an empty list
    ''' means every checked block balances.
    ''' </summary>
    Private Function CheckMaterialBalanceWarnings() As List(Of String)
        Dim warnings As New List(Of String)

        'Skip blocks(0) (user input) and last block (product output)
        For i As Integer = 1 To blocks.Count - 2
            ' Blocks whose Tag is not a UnitProps are skipped silently.
            Dim props = TryCast(blocks(i).Tag, UnitProps)
            If props IsNot Nothing Then
                Dim sum As Double = 0
                Dim percentText As String

                'Convert input for product 1 to double
                percentText = props.Product1_Percent
                Dim parsed As Double = 0
                ' The parse acts as a guard, so blank or non-numeric entries count as zero instead
                ' of throwing; the same pattern repeats for each of the seven outputs.
                If Double.TryParse(percentText, parsed) Then
                    sum += props.Product1_Percent
                End If

                'Convert input for product 2 to double
                percentText = props.Product2_Percent
                parsed = 0
                If Double.TryParse(percentText, parsed) Then
                    sum += props.Product2_Percent
                End If

                'Convert input for product 3 to double
                percentText = props.Product3_Percent
                parsed = 0
                If Double.TryParse(percentText, parsed) Then
                    sum += props.Product3_Percent
                End If

                'Convert input for waste to double
                percentText = props.WasteDry_Percent
                parsed = 0
                If Double.TryParse(percentText, parsed) Then
                    sum += props.WasteDry_Percent
                End If

                'Convert input for wet waste to double
                percentText = props.WasteWet_Percent
                parsed = 0
                If Double.TryParse(percentText, parsed) Then
                    sum += props.WasteWet_Percent
                End If

                'Convert input for water out to double
                percentText = props.WaterOut_Percent
                parsed = 0
                If Double.TryParse(percentText, parsed) Then
                    sum += props.WaterOut_Percent
                End If

                'Convert input for material to next to double
                percentText = props.MaterialToNext_Percent
                parsed = 0
                If Double.TryParse(percentText, parsed) Then
                    sum += props.MaterialToNext_Percent
                End If

                ' The tolerance allows rounding, so 99.995 passes and 99.98 warns. For example,
                ' outputs of 60, 30 and 5 sum to 95 and produce a warning.
                If Math.Abs(sum - 100) > 0.01 Then
                    ' The index is shown as i + 1 so that block numbers in the message count from
                    ' 1.
                    warnings.Add($"Block #{i + 1} ({props.Operation}): Material Out total is {sum}%, not 100%.")
                End If
            End If
        Next

        Return warnings
    End Function

    ''' <summary>
    ''' The investor hub opens only when HasData passes; Using disposes the modal form once it
    ''' closes.
    ''' </summary>
    Private Sub ToolStripINV_Click(sender As Object, e As EventArgs) Handles ToolStripINV.Click
        If Not HasData() Then
            Exit Sub
        End If
        Using investorHubForm As New frmInvestorHub
            investorHubForm.ShowDialog()
        End Using
    End Sub

    Private Function HasData() As Boolean
        ' Data counts as missing only when all three totals are exactly zero, so any one non-zero
        ' value is enough to proceed.
        If Revenue = 0 AndAlso COGS = 0 AndAlso OperatingExpenses = 0 Then
            ' The message box is shown here, so callers just exit on False without telling the
            ' user again.
            MessageBox.Show("No process or financial data available yet." & vbCrLf & "Please build and quantify your process before analyzing.", "No Data to Analyze",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' This has no Handles clause, so this declaration does not bind it to any control event; it
    ''' shows the form's default instance non-modally.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs)
        frmProductsAndPackaging.Show()
    End Sub

    ''' <summary>
    ''' Supplies a drop-down of equipment types for a string property in property editing, while
    ''' still accepting free text.
    ''' </summary>
    Public Class EquipmentTypeConverter
        Inherits StringConverter

        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Returning False keeps the list a set of suggestions rather than the only allowed values.
        ''' </summary>
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            ' The user may type their own values
            Return False
        End Function

        ''' <summary>
        ''' The choices are the EquipmentTypes that UnitOpLibrary lists for the edited UnitProps'
        ''' Operation. If the instance is not a UnitProps, its operation is not in the library, or
        ''' it has no equipment list, the only choice is "Custom...".
        ''' </summary>
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
            Dim values As New List(Of String)

            ' Get the selected unit operation name from the context
            If context?.Instance IsNot Nothing Then
                Dim props As UnitProps = TryCast(context.Instance, UnitProps)
                If props IsNot Nothing AndAlso UnitOpLibrary.ContainsKey(props.Operation) Then
                    Dim unitOp = UnitOpLibrary(props.Operation)
                    If unitOp.EquipmentTypes IsNot Nothing Then
                        values.AddRange(unitOp.EquipmentTypes)
                    End If
                End If
            End If
            ' "Custom..." is always added last, after any library entries.
            values.Add("Custom...")
            Return New StandardValuesCollection(values)
        End Function
    End Class

End Class
