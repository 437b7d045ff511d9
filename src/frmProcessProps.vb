''' <summary>
''' Dialog that edits a ProcessProps object in place. Load copies each property into a text box,
''' radio button or spin box, and OK parses the controls back into the same object before closing
''' with DialogResult.OK. Numbers are written with ToString and read back with ParseDoubleOrZero, so
''' blank or unparsable text becomes 0. The throughput box is the exception: its Leave handler, also
''' run from OK, turns empty, non-numeric or non-positive text into 1. Cancel writes nothing back to
''' the object.
''' </summary>
Public Class frmProcessProps

    Public Property ThisProcessProps As ProcessProps

    ''' <summary>
    ''' Runs once when the form opens and fills every control from ThisProcessProps, so the caller
    ''' must assign the object before showing the form for its values to appear.
    ''' </summary>
    Private Sub frmProcessProps_Load(sender As Object, e As EventArgs) _
            Handles MyBase.Load
        ' --- Tooltips for P&L items ---
        ToolTip1.SetToolTip(lblPLName,
            "Name of the P&L line item as it will appear in the income statement " &
            "(e.g., 'Quality Fees', 'Royalties', 'Logistics Surcharge').")

        ToolTip1.SetToolTip(lblPLFixed,
            "Fixed annual cost associated with this item, independent of " &
            "production volume (entered in $K per year).")

        ToolTip1.SetToolTip(lblPLVar,
            "Variable cost that scales with production volume (entered in " &
            "$ per ton of product).")

        ToolTip1.SetToolTip(grbPLItems,
            "Add additional fixed or variable P&L items. Fixed costs are " &
            "entered as $K/year. Variable costs scale with production " &
            "($/ton). Item names appear as line items in the P&L.")

        ' With no object supplied, a default one is made, so OK always has a target and the caller
        ' can read the new object back through ThisProcessProps.
        If ThisProcessProps Is Nothing Then ThisProcessProps = New ProcessProps()
        txtProcessName.Text = ThisProcessProps.ProcessName
        txtProductName.Text = ThisProcessProps.ProdName
        ' ToString formats in the current culture, which ParseDoubleOrZero also uses on OK, so a
        ' value such as 1234.5 shown here is read back as 1234.5.
        txtAnnualVolume.Text = ThisProcessProps.AnnualVolume.ToString
        txtLaborRate.Text = ThisProcessProps.LaborRate.ToString
        txtKWHrCost.Text = ThisProcessProps.KWHrCost.ToString
        txtThroughput.Text = ThisProcessProps.ProcessThroughput.ToString
        txtIndirectLaborFTE.Text = ThisProcessProps.IndirectLaborFTE.ToString
        txtIndirectLaborRate.Text = ThisProcessProps.IndirectLaborRate.ToString
        txtEquipmentCost.Text = ThisProcessProps.EquipmentCost.ToString
        txtUtilitiesMaintenance.Text = ThisProcessProps.UtilitiesMaintenance.ToString
        txtUtilitiesLaborFTE.Text = ThisProcessProps.UtilitiesLaborFTE.ToString
        txtUtilitiesEnergy.Text = ThisProcessProps.UtilitiesEnergy.ToString
        txtUtilitiesFootprint.Text = ThisProcessProps.UtilitiesFootprint.ToString
        txtQualityCompliance.Text = ThisProcessProps.QualityCompliance.ToString
        txtFacilityWhole.Text = ThisProcessProps.FacilityWhole
        txtFacilityOverheadPercent.Text = ThisProcessProps.FacilityOverheadPercent.ToString
        txtFacilityRent.Text = ThisProcessProps.FacilityRent.ToString
        rdbFootSingle.Checked = ThisProcessProps.FootSingle
        rdbFootBlock.Checked = ThisProcessProps.FootBlock
        txtOtherInvestment.Text = ThisProcessProps.OtherInvestment
        txtStartupScheduledHours.Text = ThisProcessProps.StartupScheduledHours.ToString
        txtStartupShutdownHours.Text = ThisProcessProps.StartupShutdownHours.ToString
        txtMaterialLossPercent.Text = ThisProcessProps.MaterialLossPercent.ToString
        txtCleaningCost.Text = ThisProcessProps.CleaningCost.ToString
        txtSUSDCrewSize.Text = ThisProcessProps.SUSDCrewSize.ToString
        ' Setting a NumericUpDown Value outside its Minimum to Maximum range throws
        ' ArgumentOutOfRangeException, so stored yield, shifts and days must lie within the ranges
        ' set on these three controls.
        nudUtilization.Value = ThisProcessProps.PercentYield
        nudShifts.Value = ThisProcessProps.NumberOfShifts
        nudDays.Value = ThisProcessProps.WorkingDays
        LoadPLItems()
    End Sub

    ''' <summary>
    ''' Zero amounts are shown blank so unused slots among the four look empty; SavePLItems turns a
    ''' blank back into 0, so a zero amount and an empty slot are stored the same way.
    ''' </summary>
    Private Sub LoadPLItems()
        txtItem1Name.Text = ThisProcessProps.PLItem1Name
        txtItem2Name.Text = ThisProcessProps.PLItem2Name
        txtItem3Name.Text = ThisProcessProps.PLItem3Name
        txtItem4Name.Text = ThisProcessProps.PLItem4Name
        txtItem1Fixed.Text = If(ThisProcessProps.PLItem1Fixed = 0, "", ThisProcessProps.PLItem1Fixed.ToString)
        txtItem2Fixed.Text = If(ThisProcessProps.PLItem2Fixed = 0, "", ThisProcessProps.PLItem2Fixed.ToString)
        txtItem3Fixed.Text = If(ThisProcessProps.PLItem3Fixed = 0, "", ThisProcessProps.PLItem3Fixed.ToString)
        txtItem4Fixed.Text = If(ThisProcessProps.PLItem4Fixed = 0, "", ThisProcessProps.PLItem4Fixed.ToString)
        txtItem1Var.Text = If(ThisProcessProps.PLItem1Var = 0, "", ThisProcessProps.PLItem1Var.ToString)
        txtItem2Var.Text = If(ThisProcessProps.PLItem2Var = 0, "", ThisProcessProps.PLItem2Var.ToString)
        txtItem3Var.Text = If(ThisProcessProps.PLItem3Var = 0, "", ThisProcessProps.PLItem3Var.ToString)
        txtItem4Var.Text = If(ThisProcessProps.PLItem4Var = 0, "", ThisProcessProps.PLItem4Var.ToString)
    End Sub

    ''' <summary>
    ''' Names are trimmed, so ' Royalties ' is stored as 'Royalties' and a name of only spaces
    ''' becomes empty.
    ''' </summary>
    Private Sub SavePLItems()
        ThisProcessProps.PLItem1Name = txtItem1Name.Text.Trim
        ThisProcessProps.PLItem2Name = txtItem2Name.Text.Trim
        ThisProcessProps.PLItem3Name = txtItem3Name.Text.Trim
        ThisProcessProps.PLItem4Name = txtItem4Name.Text.Trim
        ThisProcessProps.PLItem1Fixed = ParseDoubleOrZero(txtItem1Fixed)
        ThisProcessProps.PLItem2Fixed = ParseDoubleOrZero(txtItem2Fixed)
        ThisProcessProps.PLItem3Fixed = ParseDoubleOrZero(txtItem3Fixed)
        ThisProcessProps.PLItem4Fixed = ParseDoubleOrZero(txtItem4Fixed)
        ThisProcessProps.PLItem1Var = ParseDoubleOrZero(txtItem1Var)
        ThisProcessProps.PLItem2Var = ParseDoubleOrZero(txtItem2Var)
        ThisProcessProps.PLItem3Var = ParseDoubleOrZero(txtItem3Var)
        ThisProcessProps.PLItem4Var = ParseDoubleOrZero(txtItem4Var)
    End Sub

    ''' <summary>
    ''' Copies every control back into ThisProcessProps in one pass; nothing is checked beyond
    ''' parsing, so an unparsable box stores 0 and does not stop the dialog from closing.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ThisProcessProps.ProcessName = txtProcessName.Text
        ThisProcessProps.ProdName = txtProductName.Text
        ' ParseDoubleOrZero reads the text in the current culture, the one Load wrote it in, so
        ' "1,000" gives 1000 where "," groups thousands; "12abc" gives 0.
        ThisProcessProps.AnnualVolume = ParseDoubleOrZero(txtAnnualVolume)
        ThisProcessProps.LaborRate = ParseDoubleOrZero(txtLaborRate)
        ThisProcessProps.KWHrCost = ParseDoubleOrZero(txtKWHrCost)
        txtThroughput_Leave(txtThroughput, EventArgs.Empty) ' OK by Enter does not leave the box
        ' Read after the Leave logic has run, so an empty or non-positive entry arrives here as 1.
        ThisProcessProps.ProcessThroughput = ParseDoubleOrZero(txtThroughput)
        ThisProcessProps.FootSingle = rdbFootSingle.Checked
        ThisProcessProps.FootBlock = rdbFootBlock.Checked
        ThisProcessProps.IndirectLaborFTE = ParseDoubleOrZero(txtIndirectLaborFTE)
        ThisProcessProps.IndirectLaborRate = ParseDoubleOrZero(txtIndirectLaborRate)
        ThisProcessProps.EquipmentCost = ParseDoubleOrZero(txtEquipmentCost)
        ThisProcessProps.UtilitiesMaintenance = ParseDoubleOrZero(txtUtilitiesMaintenance)
        ThisProcessProps.UtilitiesLaborFTE = ParseDoubleOrZero(txtUtilitiesLaborFTE)
        ThisProcessProps.UtilitiesEnergy = ParseDoubleOrZero(txtUtilitiesEnergy)
        ThisProcessProps.UtilitiesFootprint = ParseDoubleOrZero(txtUtilitiesFootprint)
        ThisProcessProps.QualityCompliance = ParseDoubleOrZero(txtQualityCompliance)
        ThisProcessProps.FacilityWhole = ParseDoubleOrZero(txtFacilityWhole)
        ThisProcessProps.FacilityOverheadPercent = ParseDoubleOrZero(txtFacilityOverheadPercent)
        ThisProcessProps.FacilityRent = ParseDoubleOrZero(txtFacilityRent)
        ThisProcessProps.OtherInvestment = ParseDoubleOrZero(txtOtherInvestment)
        ThisProcessProps.StartupScheduledHours = ParseDoubleOrZero(txtStartupScheduledHours)
        ThisProcessProps.StartupShutdownHours = ParseDoubleOrZero(txtStartupShutdownHours)
        ThisProcessProps.MaterialLossPercent = ParseDoubleOrZero(txtMaterialLossPercent)
        ThisProcessProps.CleaningCost = ParseDoubleOrZero(txtCleaningCost)
        ThisProcessProps.SUSDCrewSize = ParseDoubleOrZero(txtSUSDCrewSize)
        ' Spin box values are already held within each control's bounds, so these three need no
        ' parsing.
        ThisProcessProps.PercentYield = nudUtilization.Value
        ThisProcessProps.NumberOfShifts = nudShifts.Value
        ThisProcessProps.WorkingDays = nudDays.Value
        SavePLItems()
        ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to the
        ' caller, which then reads the updated ThisProcessProps.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Nothing is written to ThisProcessProps before OK, so cancelling leaves it with the values it
    ''' had when the form opened.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Any text that is not numeric or is 0 or less is replaced with 1 when the box is left or OK
    ''' is pressed, so a box left empty gives 1. While typing the text is left alone, so a value
    ''' below one such as 0.5 can be typed.
    ''' </summary>
    Private Sub txtThroughput_Leave(sender As Object, e As EventArgs) Handles txtThroughput.Leave
        ' Trace: '0.5' passes both tests and is kept; '-2' is numeric but not positive and becomes
        ' 1; 'abc' or empty fails IsNumeric and becomes 1.
        If IsNumeric(txtThroughput.Text) Then
            If ParseDoubleOrZero(txtThroughput) <= 0 Then
                txtThroughput.Text = 1
            End If
        Else
            txtThroughput.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Parse a textbox value to Double. Blank or invalid = 0.
    ''' </summary>
    Private Function ParseDoubleOrZero(tb As TextBox) As Double
        ' If(tb.Text, "") stops a Nothing Text from reaching Trim, so '  3.5 ' becomes '3.5' and
        ' parses to 3.5.
        Dim s As String = If(tb.Text, "").Trim
        If s = "" Then Return 0
        Dim result As Double
        If Double.TryParse(s, result) Then Return result
        Return 0
    End Function
End Class
