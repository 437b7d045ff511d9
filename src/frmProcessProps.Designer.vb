<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessProps
    Inherits System.Windows.Forms.Form

    'Form replaces Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        lblProcessName = New Label()
        txtProcessName = New TextBox()
        lblProductName = New Label()
        txtProductName = New TextBox()
        lblVolume = New Label()
        btnOK = New Button()
        btnCancel = New Button()
        txtAnnualVolume = New TextBox()
        txtKWHrCost = New TextBox()
        Label2 = New Label()
        txtLaborRate = New TextBox()
        Label3 = New Label()
        Label1 = New Label()
        grbMain = New GroupBox()
        nudDays = New NumericUpDown()
        nudShifts = New NumericUpDown()
        nudUtilization = New NumericUpDown()
        Label53 = New Label()
        Label54 = New Label()
        Label55 = New Label()
        txtThroughput = New TextBox()
        Label8 = New Label()
        Label5 = New Label()
        Label44 = New Label()
        Label10 = New Label()
        Label4 = New Label()
        Label18 = New Label()
        grbOverHead = New GroupBox()
        Label21 = New Label()
        txtUtilitiesFootprint = New TextBox()
        Label23 = New Label()
        rdbFootBlock = New RadioButton()
        rdbFootSingle = New RadioButton()
        txtFacilityWhole = New TextBox()
        Label50 = New Label()
        txtUtilitiesMaintenance = New TextBox()
        txtEquipmentCost = New TextBox()
        txtFacilityOverheadPercent = New TextBox()
        txtUtilitiesEnergy = New TextBox()
        txtUtilitiesLaborFTE = New TextBox()
        txtIndirectLaborFTE = New TextBox()
        txtIndirectLaborRate = New TextBox()
        Label6 = New Label()
        Label16 = New Label()
        Label13 = New Label()
        Label19 = New Label()
        Label25 = New Label()
        Label12 = New Label()
        Label24 = New Label()
        Label29 = New Label()
        Label31 = New Label()
        Label27 = New Label()
        Label22 = New Label()
        Label20 = New Label()
        Label17 = New Label()
        Label7 = New Label()
        Label14 = New Label()
        Label11 = New Label()
        txtOtherInvestment = New TextBox()
        txtQualityCompliance = New TextBox()
        txtFacilityRent = New TextBox()
        Label9 = New Label()
        Label15 = New Label()
        Label30 = New Label()
        Label28 = New Label()
        Label26 = New Label()
        grbShut = New GroupBox()
        Label57 = New Label()
        txtCleaningCost = New TextBox()
        Label56 = New Label()
        Label51 = New Label()
        txtSUSDCrewSize = New TextBox()
        Label52 = New Label()
        Label46 = New Label()
        txtStartupShutdownHours = New TextBox()
        Label47 = New Label()
        txtMaterialLossPercent = New TextBox()
        Label49 = New Label()
        txtStartupScheduledHours = New TextBox()
        Label48 = New Label()
        Label45 = New Label()
        grbPLItems = New GroupBox()
        txtItem4Name = New TextBox()
        txtItem4Var = New TextBox()
        txtItem4Fixed = New TextBox()
        Label59 = New Label()
        Label60 = New Label()
        txtItem3Name = New TextBox()
        txtItem3Var = New TextBox()
        txtItem3Fixed = New TextBox()
        Label43 = New Label()
        Label58 = New Label()
        txtItem2Name = New TextBox()
        txtItem2Var = New TextBox()
        txtItem2Fixed = New TextBox()
        Label41 = New Label()
        Label42 = New Label()
        txtItem1Name = New TextBox()
        Label36 = New Label()
        Label35 = New Label()
        Label34 = New Label()
        lblPLVar = New Label()
        lblPLFixed = New Label()
        lblPLName = New Label()
        Label33 = New Label()
        txtItem1Var = New TextBox()
        txtItem1Fixed = New TextBox()
        Label40 = New Label()
        Label32 = New Label()
        ToolTip1 = New ToolTip(components)
        grbMain.SuspendLayout()
        CType(nudDays, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudShifts, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudUtilization, ComponentModel.ISupportInitialize).BeginInit()
        grbOverHead.SuspendLayout()
        grbShut.SuspendLayout()
        grbPLItems.SuspendLayout()
        SuspendLayout()
        ' 
        ' lblProcessName
        ' 
        lblProcessName.AutoSize = True
        lblProcessName.Location = New Point(19, 42)
        lblProcessName.Name = "lblProcessName"
        lblProcessName.Size = New Size(102, 20)
        lblProcessName.TabIndex = 0
        lblProcessName.Text = "Process name:"
        ' 
        ' txtProcessName
        ' 
        txtProcessName.Location = New Point(290, 41)
        txtProcessName.Margin = New Padding(3, 4, 3, 4)
        txtProcessName.Name = "txtProcessName"
        txtProcessName.Size = New Size(141, 27)
        txtProcessName.TabIndex = 1
        txtProcessName.Text = "Hard Candy Compact Line"
        ' 
        ' lblProductName
        ' 
        lblProductName.AutoSize = True
        lblProductName.Location = New Point(19, 80)
        lblProductName.Name = "lblProductName"
        lblProductName.Size = New Size(104, 20)
        lblProductName.TabIndex = 2
        lblProductName.Text = "Product name:"
        ' 
        ' txtProductName
        ' 
        txtProductName.Location = New Point(290, 76)
        txtProductName.Margin = New Padding(3, 4, 3, 4)
        txtProductName.Name = "txtProductName"
        txtProductName.Size = New Size(141, 27)
        txtProductName.TabIndex = 3
        txtProductName.Text = "Large Lollipops"
        ' 
        ' lblVolume
        ' 
        lblVolume.AutoSize = True
        lblVolume.Location = New Point(19, 114)
        lblVolume.Name = "lblVolume"
        lblVolume.Size = New Size(188, 20)
        lblVolume.TabIndex = 4
        lblVolume.Text = "Annual production volume:"
        ' 
        ' btnOK
        ' 
        btnOK.DialogResult = DialogResult.OK
        btnOK.Location = New Point(946, 897)
        btnOK.Margin = New Padding(3, 4, 3, 4)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(75, 40)
        btnOK.TabIndex = 6
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' btnCancel
        ' 
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(1043, 897)
        btnCancel.Margin = New Padding(3, 4, 3, 4)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(75, 40)
        btnCancel.TabIndex = 7
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' txtAnnualVolume
        ' 
        txtAnnualVolume.Location = New Point(380, 114)
        txtAnnualVolume.Margin = New Padding(3, 4, 3, 4)
        txtAnnualVolume.Name = "txtAnnualVolume"
        txtAnnualVolume.Size = New Size(51, 27)
        txtAnnualVolume.TabIndex = 3
        txtAnnualVolume.Text = "200"
        txtAnnualVolume.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtKWHrCost
        ' 
        txtKWHrCost.Location = New Point(380, 190)
        txtKWHrCost.Margin = New Padding(3, 4, 3, 4)
        txtKWHrCost.Name = "txtKWHrCost"
        txtKWHrCost.Size = New Size(51, 27)
        txtKWHrCost.TabIndex = 12
        txtKWHrCost.Text = "0.25"
        txtKWHrCost.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(19, 194)
        Label2.Name = "Label2"
        Label2.Size = New Size(103, 20)
        Label2.TabIndex = 10
        Label2.Text = "Price of kWHr:"
        ' 
        ' txtLaborRate
        ' 
        txtLaborRate.Location = New Point(380, 152)
        txtLaborRate.Margin = New Padding(3, 4, 3, 4)
        txtLaborRate.Name = "txtLaborRate"
        txtLaborRate.Size = New Size(51, 27)
        txtLaborRate.TabIndex = 9
        txtLaborRate.Text = "20"
        txtLaborRate.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(17, 154)
        Label3.Name = "Label3"
        Label3.Size = New Size(304, 20)
        Label3.TabIndex = 8
        Label3.Text = "Average hourly rate for production operator:"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(5, 248)
        Label1.Name = "Label1"
        Label1.Size = New Size(75, 16)
        Label1.TabIndex = 10
        Label1.Text = "Throughput"
        ' 
        ' grbMain
        ' 
        grbMain.Controls.Add(nudDays)
        grbMain.Controls.Add(nudShifts)
        grbMain.Controls.Add(nudUtilization)
        grbMain.Controls.Add(Label53)
        grbMain.Controls.Add(Label54)
        grbMain.Controls.Add(Label55)
        grbMain.Controls.Add(txtLaborRate)
        grbMain.Controls.Add(txtThroughput)
        grbMain.Controls.Add(Label8)
        grbMain.Controls.Add(Label5)
        grbMain.Controls.Add(Label44)
        grbMain.Controls.Add(Label1)
        grbMain.Controls.Add(Label10)
        grbMain.Controls.Add(lblVolume)
        grbMain.Controls.Add(Label3)
        grbMain.Controls.Add(txtAnnualVolume)
        grbMain.Controls.Add(txtProductName)
        grbMain.Controls.Add(Label4)
        grbMain.Controls.Add(lblProductName)
        grbMain.Controls.Add(txtProcessName)
        grbMain.Controls.Add(lblProcessName)
        grbMain.Controls.Add(Label2)
        grbMain.Controls.Add(txtKWHrCost)
        grbMain.Controls.Add(Label18)
        grbMain.Location = New Point(23, 15)
        grbMain.Margin = New Padding(3, 4, 3, 4)
        grbMain.Name = "grbMain"
        grbMain.Padding = New Padding(3, 4, 3, 4)
        grbMain.Size = New Size(519, 590)
        grbMain.TabIndex = 14
        grbMain.TabStop = False
        grbMain.Text = "Main"
        ' 
        ' nudDays
        ' 
        nudDays.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        nudDays.Location = New Point(380, 425)
        nudDays.Margin = New Padding(3, 4, 3, 4)
        nudDays.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        nudDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudDays.Name = "nudDays"
        nudDays.Size = New Size(62, 22)
        nudDays.TabIndex = 17
        nudDays.Value = New Decimal(New Integer() {250, 0, 0, 0})
        ' 
        ' nudShifts
        ' 
        nudShifts.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        nudShifts.Location = New Point(380, 386)
        nudShifts.Margin = New Padding(3, 4, 3, 4)
        nudShifts.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        nudShifts.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudShifts.Name = "nudShifts"
        nudShifts.Size = New Size(62, 22)
        nudShifts.TabIndex = 18
        nudShifts.Value = New Decimal(New Integer() {1, 0, 0, 0})
        ' 
        ' nudUtilization
        ' 
        nudUtilization.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        nudUtilization.Location = New Point(380, 468)
        nudUtilization.Margin = New Padding(3, 4, 3, 4)
        nudUtilization.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudUtilization.Name = "nudUtilization"
        nudUtilization.Size = New Size(62, 22)
        nudUtilization.TabIndex = 19
        nudUtilization.Value = New Decimal(New Integer() {75, 0, 0, 0})
        ' 
        ' Label53
        ' 
        Label53.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label53.Location = New Point(19, 382)
        Label53.Name = "Label53"
        Label53.Size = New Size(254, 32)
        Label53.TabIndex = 14
        Label53.Text = "Number of shifts:"
        Label53.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label54
        ' 
        Label54.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label54.Location = New Point(19, 421)
        Label54.Name = "Label54"
        Label54.Size = New Size(245, 32)
        Label54.TabIndex = 15
        Label54.Text = "Annual working days:"
        Label54.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label55
        ' 
        Label55.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label55.Location = New Point(19, 461)
        Label55.Name = "Label55"
        Label55.Size = New Size(335, 76)
        Label55.TabIndex = 16
        Label55.Text = "Line yield (%):" & vbCrLf & "Note - line yield does not include startup and shutdown time and waste"
        Label55.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtThroughput
        ' 
        txtThroughput.Location = New Point(380, 270)
        txtThroughput.Margin = New Padding(3, 4, 3, 4)
        txtThroughput.Name = "txtThroughput"
        txtThroughput.Size = New Size(51, 27)
        txtThroughput.TabIndex = 12
        txtThroughput.Text = "0.12"
        txtThroughput.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(437, 118)
        Label8.Name = "Label8"
        Label8.Size = New Size(31, 20)
        Label8.TabIndex = 10
        Label8.Text = "ton"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(441, 274)
        Label5.Name = "Label5"
        Label5.Size = New Size(50, 20)
        Label5.TabIndex = 10
        Label5.Text = "ton/hr"
        ' 
        ' Label44
        ' 
        Label44.AutoSize = True
        Label44.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label44.Location = New Point(5, 345)
        Label44.Name = "Label44"
        Label44.Size = New Size(137, 16)
        Label44.TabIndex = 10
        Label44.Text = "Total Available Hours"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(439, 156)
        Label10.Name = "Label10"
        Label10.Size = New Size(17, 20)
        Label10.TabIndex = 10
        Label10.Text = "$"
        ' 
        ' Label4
        ' 
        Label4.Location = New Point(19, 274)
        Label4.Name = "Label4"
        Label4.Size = New Size(335, 55)
        Label4.TabIndex = 2
        Label4.Text = "Default value for unit operation throughput:" & vbCrLf & "Note - update value in unit's properties if nessesary"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(440, 191)
        Label18.Name = "Label18"
        Label18.Size = New Size(17, 20)
        Label18.TabIndex = 10
        Label18.Text = "$"
        ' 
        ' grbOverHead
        ' 
        grbOverHead.Controls.Add(Label21)
        grbOverHead.Controls.Add(txtUtilitiesFootprint)
        grbOverHead.Controls.Add(Label23)
        grbOverHead.Controls.Add(rdbFootBlock)
        grbOverHead.Controls.Add(rdbFootSingle)
        grbOverHead.Controls.Add(txtFacilityWhole)
        grbOverHead.Controls.Add(Label50)
        grbOverHead.Controls.Add(txtUtilitiesMaintenance)
        grbOverHead.Controls.Add(txtEquipmentCost)
        grbOverHead.Controls.Add(txtFacilityOverheadPercent)
        grbOverHead.Controls.Add(txtUtilitiesEnergy)
        grbOverHead.Controls.Add(txtUtilitiesLaborFTE)
        grbOverHead.Controls.Add(txtIndirectLaborFTE)
        grbOverHead.Controls.Add(txtIndirectLaborRate)
        grbOverHead.Controls.Add(Label6)
        grbOverHead.Controls.Add(Label16)
        grbOverHead.Controls.Add(Label13)
        grbOverHead.Controls.Add(Label19)
        grbOverHead.Controls.Add(Label25)
        grbOverHead.Controls.Add(Label12)
        grbOverHead.Controls.Add(Label24)
        grbOverHead.Controls.Add(Label29)
        grbOverHead.Controls.Add(Label31)
        grbOverHead.Controls.Add(Label27)
        grbOverHead.Controls.Add(Label22)
        grbOverHead.Controls.Add(Label20)
        grbOverHead.Controls.Add(Label17)
        grbOverHead.Controls.Add(Label7)
        grbOverHead.Controls.Add(Label14)
        grbOverHead.Controls.Add(Label11)
        grbOverHead.Controls.Add(txtOtherInvestment)
        grbOverHead.Controls.Add(txtQualityCompliance)
        grbOverHead.Controls.Add(txtFacilityRent)
        grbOverHead.Controls.Add(Label9)
        grbOverHead.Controls.Add(Label15)
        grbOverHead.Controls.Add(Label30)
        grbOverHead.Controls.Add(Label28)
        grbOverHead.Controls.Add(Label26)
        grbOverHead.Location = New Point(577, 15)
        grbOverHead.Margin = New Padding(3, 4, 3, 4)
        grbOverHead.Name = "grbOverHead"
        grbOverHead.Padding = New Padding(3, 4, 3, 4)
        grbOverHead.Size = New Size(541, 653)
        grbOverHead.TabIndex = 15
        grbOverHead.TabStop = False
        grbOverHead.Text = "Overhead"
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(456, 382)
        Label21.Name = "Label21"
        Label21.Size = New Size(28, 20)
        Label21.TabIndex = 17
        Label21.Text = "m²"
        ' 
        ' txtUtilitiesFootprint
        ' 
        txtUtilitiesFootprint.Location = New Point(396, 381)
        txtUtilitiesFootprint.Margin = New Padding(3, 4, 3, 4)
        txtUtilitiesFootprint.Name = "txtUtilitiesFootprint"
        txtUtilitiesFootprint.Size = New Size(51, 27)
        txtUtilitiesFootprint.TabIndex = 19
        txtUtilitiesFootprint.Text = "20"
        txtUtilitiesFootprint.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Location = New Point(17, 382)
        Label23.Name = "Label23"
        Label23.Size = New Size(253, 20)
        Label23.TabIndex = 18
        Label23.Text = "Shared utilities equipment footprint: "
        ' 
        ' rdbFootBlock
        ' 
        rdbFootBlock.AutoSize = True
        rdbFootBlock.Location = New Point(20, 515)
        rdbFootBlock.Margin = New Padding(3, 4, 3, 4)
        rdbFootBlock.Name = "rdbFootBlock"
        rdbFootBlock.Size = New Size(363, 24)
        rdbFootBlock.TabIndex = 13
        rdbFootBlock.Text = "Sum individual from units, add aditional % of sum:"
        rdbFootBlock.UseVisualStyleBackColor = True
        ' 
        ' rdbFootSingle
        ' 
        rdbFootSingle.Checked = True
        rdbFootSingle.Location = New Point(20, 476)
        rdbFootSingle.Margin = New Padding(3, 4, 3, 4)
        rdbFootSingle.Name = "rdbFootSingle"
        rdbFootSingle.Size = New Size(339, 28)
        rdbFootSingle.TabIndex = 16
        rdbFootSingle.TabStop = True
        rdbFootSingle.Text = "Use a single nominal value for the facility footprint:"
        rdbFootSingle.UseVisualStyleBackColor = True
        ' 
        ' txtFacilityWhole
        ' 
        txtFacilityWhole.Location = New Point(396, 476)
        txtFacilityWhole.Margin = New Padding(3, 4, 3, 4)
        txtFacilityWhole.Name = "txtFacilityWhole"
        txtFacilityWhole.Size = New Size(51, 27)
        txtFacilityWhole.TabIndex = 14
        txtFacilityWhole.Text = "500"
        txtFacilityWhole.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label50
        ' 
        Label50.AutoSize = True
        Label50.Location = New Point(458, 480)
        Label50.Name = "Label50"
        Label50.Size = New Size(28, 20)
        Label50.TabIndex = 15
        Label50.Text = "m²"
        ' 
        ' txtUtilitiesMaintenance
        ' 
        txtUtilitiesMaintenance.Location = New Point(396, 261)
        txtUtilitiesMaintenance.Margin = New Padding(3, 4, 3, 4)
        txtUtilitiesMaintenance.Name = "txtUtilitiesMaintenance"
        txtUtilitiesMaintenance.Size = New Size(51, 27)
        txtUtilitiesMaintenance.TabIndex = 9
        txtUtilitiesMaintenance.Text = "5000"
        txtUtilitiesMaintenance.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtEquipmentCost
        ' 
        txtEquipmentCost.Location = New Point(396, 221)
        txtEquipmentCost.Margin = New Padding(3, 4, 3, 4)
        txtEquipmentCost.Name = "txtEquipmentCost"
        txtEquipmentCost.Size = New Size(51, 27)
        txtEquipmentCost.TabIndex = 9
        txtEquipmentCost.Text = "70000"
        txtEquipmentCost.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtFacilityOverheadPercent
        ' 
        txtFacilityOverheadPercent.Location = New Point(396, 514)
        txtFacilityOverheadPercent.Margin = New Padding(3, 4, 3, 4)
        txtFacilityOverheadPercent.Name = "txtFacilityOverheadPercent"
        txtFacilityOverheadPercent.Size = New Size(51, 27)
        txtFacilityOverheadPercent.TabIndex = 9
        txtFacilityOverheadPercent.Text = "100"
        txtFacilityOverheadPercent.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtUtilitiesEnergy
        ' 
        txtUtilitiesEnergy.Location = New Point(396, 341)
        txtUtilitiesEnergy.Margin = New Padding(3, 4, 3, 4)
        txtUtilitiesEnergy.Name = "txtUtilitiesEnergy"
        txtUtilitiesEnergy.Size = New Size(51, 27)
        txtUtilitiesEnergy.TabIndex = 9
        txtUtilitiesEnergy.Text = "12"
        txtUtilitiesEnergy.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtUtilitiesLaborFTE
        ' 
        txtUtilitiesLaborFTE.Location = New Point(396, 301)
        txtUtilitiesLaborFTE.Margin = New Padding(3, 4, 3, 4)
        txtUtilitiesLaborFTE.Name = "txtUtilitiesLaborFTE"
        txtUtilitiesLaborFTE.Size = New Size(51, 27)
        txtUtilitiesLaborFTE.TabIndex = 9
        txtUtilitiesLaborFTE.Text = "0.1"
        txtUtilitiesLaborFTE.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtIndirectLaborFTE
        ' 
        txtIndirectLaborFTE.Location = New Point(394, 41)
        txtIndirectLaborFTE.Margin = New Padding(3, 4, 3, 4)
        txtIndirectLaborFTE.Name = "txtIndirectLaborFTE"
        txtIndirectLaborFTE.Size = New Size(51, 27)
        txtIndirectLaborFTE.TabIndex = 9
        txtIndirectLaborFTE.Text = "1"
        txtIndirectLaborFTE.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtIndirectLaborRate
        ' 
        txtIndirectLaborRate.Location = New Point(393, 90)
        txtIndirectLaborRate.Margin = New Padding(3, 4, 3, 4)
        txtIndirectLaborRate.Name = "txtIndirectLaborRate"
        txtIndirectLaborRate.Size = New Size(51, 27)
        txtIndirectLaborRate.TabIndex = 9
        txtIndirectLaborRate.Text = "30"
        txtIndirectLaborRate.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label6
        ' 
        Label6.Location = New Point(15, 41)
        Label6.Name = "Label6"
        Label6.Size = New Size(361, 52)
        Label6.TabIndex = 8
        Label6.Text = "Supervision and indirect labor per shift (e.g. Shift lead, QA technician, sanitation crew):" & vbCrLf & vbCrLf
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(17, 344)
        Label16.Name = "Label16"
        Label16.Size = New Size(250, 20)
        Label16.TabIndex = 8
        Label16.Text = "Shared utilities energy requirements:"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(17, 305)
        Label13.Name = "Label13"
        Label13.Size = New Size(149, 20)
        Label13.TabIndex = 8
        Label13.Text = "Shared utilities labor:"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label19.Location = New Point(4, 194)
        Label19.Name = "Label19"
        Label19.Size = New Size(494, 16)
        Label19.TabIndex = 8
        Label19.Text = "Shared utilities (eg steam boiler, chiller, air compressor) per 100 ton annual pro" &
    "duct"
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Location = New Point(17, 266)
        Label25.Name = "Label25"
        Label25.Size = New Size(265, 20)
        Label25.TabIndex = 8
        Label25.Text = "Annual Maintenance of shared utilities:" & vbCrLf
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(17, 228)
        Label12.Name = "Label12"
        Label12.Size = New Size(195, 20)
        Label12.TabIndex = 8
        Label12.Text = "Cost of equipment installed:" & vbCrLf
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Location = New Point(456, 228)
        Label24.Name = "Label24"
        Label24.Size = New Size(17, 20)
        Label24.TabIndex = 10
        Label24.Text = "$"
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Location = New Point(454, 136)
        Label29.Name = "Label29"
        Label29.Size = New Size(80, 20)
        Label29.TabIndex = 10
        Label29.Text = "$/ton FGW"
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Location = New Point(458, 613)
        Label31.Name = "Label31"
        Label31.Size = New Size(26, 20)
        Label31.TabIndex = 10
        Label31.Text = "$K"
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Location = New Point(458, 555)
        Label27.Name = "Label27"
        Label27.Size = New Size(76, 20)
        Label27.TabIndex = 10
        Label27.Text = "$/m²/year"
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(456, 266)
        Label22.Name = "Label22"
        Label22.Size = New Size(17, 20)
        Label22.TabIndex = 10
        Label22.Text = "$"
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(458, 518)
        Label20.Name = "Label20"
        Label20.Size = New Size(21, 20)
        Label20.TabIndex = 10
        Label20.Text = "%"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(456, 344)
        Label17.Name = "Label17"
        Label17.Size = New Size(30, 20)
        Label17.TabIndex = 10
        Label17.Text = "kW"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(15, 94)
        Label7.Name = "Label7"
        Label7.Size = New Size(365, 20)
        Label7.TabIndex = 8
        Label7.Text = "Average hourly rate for supervision and indirect labor:"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(456, 305)
        Label14.Name = "Label14"
        Label14.Size = New Size(32, 20)
        Label14.TabIndex = 10
        Label14.Text = "FTE"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(451, 94)
        Label11.Name = "Label11"
        Label11.Size = New Size(17, 20)
        Label11.TabIndex = 10
        Label11.Text = "$"
        ' 
        ' txtOtherInvestment
        ' 
        txtOtherInvestment.Location = New Point(396, 610)
        txtOtherInvestment.Margin = New Padding(3, 4, 3, 4)
        txtOtherInvestment.Name = "txtOtherInvestment"
        txtOtherInvestment.Size = New Size(51, 27)
        txtOtherInvestment.TabIndex = 12
        txtOtherInvestment.Text = "200"
        txtOtherInvestment.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtQualityCompliance
        ' 
        txtQualityCompliance.Location = New Point(394, 132)
        txtQualityCompliance.Margin = New Padding(3, 4, 3, 4)
        txtQualityCompliance.Name = "txtQualityCompliance"
        txtQualityCompliance.Size = New Size(51, 27)
        txtQualityCompliance.TabIndex = 12
        txtQualityCompliance.Text = "15"
        txtQualityCompliance.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtFacilityRent
        ' 
        txtFacilityRent.Location = New Point(396, 551)
        txtFacilityRent.Margin = New Padding(3, 4, 3, 4)
        txtFacilityRent.Name = "txtFacilityRent"
        txtFacilityRent.Size = New Size(51, 27)
        txtFacilityRent.TabIndex = 12
        txtFacilityRent.Text = "120"
        txtFacilityRent.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(451, 45)
        Label9.Name = "Label9"
        Label9.Size = New Size(32, 20)
        Label9.TabIndex = 10
        Label9.Text = "FTE"
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label15.Location = New Point(6, 450)
        Label15.Name = "Label15"
        Label15.Size = New Size(59, 16)
        Label15.TabIndex = 10
        Label15.Text = "Footprint"
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Location = New Point(15, 617)
        Label30.Name = "Label30"
        Label30.Size = New Size(176, 20)
        Label30.TabIndex = 10
        Label30.Text = "Other Capital Investment:"
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Location = New Point(15, 136)
        Label28.Name = "Label28"
        Label28.Size = New Size(374, 20)
        Label28.TabIndex = 10
        Label28.Text = "Quality and compliance (Lab tests, certification, audits):"
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(20, 551)
        Label26.Name = "Label26"
        Label26.Size = New Size(182, 20)
        Label26.TabIndex = 10
        Label26.Text = "Facility rent and insurance:"
        ' 
        ' grbShut
        ' 
        grbShut.Controls.Add(Label57)
        grbShut.Controls.Add(txtCleaningCost)
        grbShut.Controls.Add(Label56)
        grbShut.Controls.Add(Label51)
        grbShut.Controls.Add(txtSUSDCrewSize)
        grbShut.Controls.Add(Label52)
        grbShut.Controls.Add(Label46)
        grbShut.Controls.Add(txtStartupShutdownHours)
        grbShut.Controls.Add(Label47)
        grbShut.Controls.Add(txtMaterialLossPercent)
        grbShut.Controls.Add(Label49)
        grbShut.Controls.Add(txtStartupScheduledHours)
        grbShut.Controls.Add(Label48)
        grbShut.Controls.Add(Label45)
        grbShut.Location = New Point(23, 632)
        grbShut.Margin = New Padding(3, 4, 3, 4)
        grbShut.Name = "grbShut"
        grbShut.Padding = New Padding(3, 4, 3, 4)
        grbShut.Size = New Size(519, 246)
        grbShut.TabIndex = 16
        grbShut.TabStop = False
        grbShut.Text = "Start-up and Shutdown"
        ' 
        ' Label57
        ' 
        Label57.AutoSize = True
        Label57.Location = New Point(14, 179)
        Label57.Name = "Label57"
        Label57.Size = New Size(326, 20)
        Label57.TabIndex = 24
        Label57.Text = "Cleaning Material Cost (per ton finished goods):"
        ' 
        ' txtCleaningCost
        ' 
        txtCleaningCost.Location = New Point(382, 176)
        txtCleaningCost.Margin = New Padding(3, 4, 3, 4)
        txtCleaningCost.Name = "txtCleaningCost"
        txtCleaningCost.Size = New Size(51, 27)
        txtCleaningCost.TabIndex = 22
        txtCleaningCost.Tag = ""
        txtCleaningCost.Text = "2"
        txtCleaningCost.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label56
        ' 
        Label56.AutoSize = True
        Label56.Location = New Point(440, 179)
        Label56.Name = "Label56"
        Label56.Size = New Size(17, 20)
        Label56.TabIndex = 20
        Label56.Text = "$"
        ' 
        ' Label51
        ' 
        Label51.AutoSize = True
        Label51.Location = New Point(440, 142)
        Label51.Name = "Label51"
        Label51.Size = New Size(21, 20)
        Label51.TabIndex = 20
        Label51.Text = "%"
        ' 
        ' txtSUSDCrewSize
        ' 
        txtSUSDCrewSize.Location = New Point(380, 102)
        txtSUSDCrewSize.Margin = New Padding(3, 4, 3, 4)
        txtSUSDCrewSize.Name = "txtSUSDCrewSize"
        txtSUSDCrewSize.Size = New Size(51, 27)
        txtSUSDCrewSize.TabIndex = 19
        txtSUSDCrewSize.Tag = ""
        txtSUSDCrewSize.Text = "5"
        txtSUSDCrewSize.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label52
        ' 
        Label52.AutoSize = True
        Label52.Location = New Point(14, 142)
        Label52.Name = "Label52"
        Label52.Size = New Size(269, 20)
        Label52.TabIndex = 21
        Label52.Text = "Material loss (% of total material used):"
        ' 
        ' Label46
        ' 
        Label46.AutoSize = True
        Label46.Location = New Point(441, 69)
        Label46.Name = "Label46"
        Label46.Size = New Size(45, 20)
        Label46.TabIndex = 16
        Label46.Text = "hours"
        ' 
        ' txtStartupShutdownHours
        ' 
        txtStartupShutdownHours.Location = New Point(380, 66)
        txtStartupShutdownHours.Margin = New Padding(3, 4, 3, 4)
        txtStartupShutdownHours.Name = "txtStartupShutdownHours"
        txtStartupShutdownHours.Size = New Size(51, 27)
        txtStartupShutdownHours.TabIndex = 18
        txtStartupShutdownHours.Text = "2"
        txtStartupShutdownHours.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label47
        ' 
        Label47.AutoSize = True
        Label47.Location = New Point(14, 69)
        Label47.Name = "Label47"
        Label47.Size = New Size(297, 20)
        Label47.TabIndex = 17
        Label47.Text = "Total time spent on Start-up and Shutdown:" & vbCrLf
        ' 
        ' txtMaterialLossPercent
        ' 
        txtMaterialLossPercent.Location = New Point(382, 139)
        txtMaterialLossPercent.Margin = New Padding(3, 4, 3, 4)
        txtMaterialLossPercent.Name = "txtMaterialLossPercent"
        txtMaterialLossPercent.Size = New Size(51, 27)
        txtMaterialLossPercent.TabIndex = 1
        txtMaterialLossPercent.Tag = ""
        txtMaterialLossPercent.Text = "2"
        txtMaterialLossPercent.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label49
        ' 
        Label49.AutoSize = True
        Label49.Location = New Point(437, 33)
        Label49.Name = "Label49"
        Label49.Size = New Size(45, 20)
        Label49.TabIndex = 13
        Label49.Text = "hours"
        ' 
        ' txtStartupScheduledHours
        ' 
        txtStartupScheduledHours.Location = New Point(380, 30)
        txtStartupScheduledHours.Margin = New Padding(3, 4, 3, 4)
        txtStartupScheduledHours.Name = "txtStartupScheduledHours"
        txtStartupScheduledHours.Size = New Size(51, 27)
        txtStartupScheduledHours.TabIndex = 15
        txtStartupScheduledHours.Text = "10"
        txtStartupScheduledHours.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label48
        ' 
        Label48.AutoSize = True
        Label48.Location = New Point(14, 33)
        Label48.Name = "Label48"
        Label48.Size = New Size(134, 20)
        Label48.TabIndex = 14
        Label48.Text = "Scheduled interval:"
        ' 
        ' Label45
        ' 
        Label45.AutoSize = True
        Label45.Location = New Point(14, 105)
        Label45.Name = "Label45"
        Label45.Size = New Size(208, 20)
        Label45.TabIndex = 14
        Label45.Text = "Crew size (number of people):"
        ' 
        ' grbPLItems
        ' 
        grbPLItems.Controls.Add(txtItem4Name)
        grbPLItems.Controls.Add(txtItem4Var)
        grbPLItems.Controls.Add(txtItem4Fixed)
        grbPLItems.Controls.Add(Label59)
        grbPLItems.Controls.Add(Label60)
        grbPLItems.Controls.Add(txtItem3Name)
        grbPLItems.Controls.Add(txtItem3Var)
        grbPLItems.Controls.Add(txtItem3Fixed)
        grbPLItems.Controls.Add(Label43)
        grbPLItems.Controls.Add(Label58)
        grbPLItems.Controls.Add(txtItem2Name)
        grbPLItems.Controls.Add(txtItem2Var)
        grbPLItems.Controls.Add(txtItem2Fixed)
        grbPLItems.Controls.Add(Label41)
        grbPLItems.Controls.Add(Label42)
        grbPLItems.Controls.Add(txtItem1Name)
        grbPLItems.Controls.Add(Label36)
        grbPLItems.Controls.Add(Label35)
        grbPLItems.Controls.Add(Label34)
        grbPLItems.Controls.Add(lblPLVar)
        grbPLItems.Controls.Add(lblPLFixed)
        grbPLItems.Controls.Add(lblPLName)
        grbPLItems.Controls.Add(Label33)
        grbPLItems.Controls.Add(txtItem1Var)
        grbPLItems.Controls.Add(txtItem1Fixed)
        grbPLItems.Controls.Add(Label40)
        grbPLItems.Controls.Add(Label32)
        grbPLItems.Location = New Point(577, 688)
        grbPLItems.Name = "grbPLItems"
        grbPLItems.Size = New Size(541, 190)
        grbPLItems.TabIndex = 17
        grbPLItems.TabStop = False
        grbPLItems.Text = "Additional P&&L Items ⓘ"
        ' 
        ' txtItem4Name
        ' 
        txtItem4Name.Location = New Point(181, 148)
        txtItem4Name.Margin = New Padding(3, 4, 3, 4)
        txtItem4Name.Name = "txtItem4Name"
        txtItem4Name.Size = New Size(143, 27)
        txtItem4Name.TabIndex = 33
        ' 
        ' txtItem4Var
        ' 
        txtItem4Var.Location = New Point(428, 148)
        txtItem4Var.Margin = New Padding(3, 4, 3, 4)
        txtItem4Var.Name = "txtItem4Var"
        txtItem4Var.Size = New Size(51, 27)
        txtItem4Var.TabIndex = 31
        txtItem4Var.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtItem4Fixed
        ' 
        txtItem4Fixed.Location = New Point(338, 148)
        txtItem4Fixed.Margin = New Padding(3, 4, 3, 4)
        txtItem4Fixed.Name = "txtItem4Fixed"
        txtItem4Fixed.Size = New Size(51, 27)
        txtItem4Fixed.TabIndex = 32
        txtItem4Fixed.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label59
        ' 
        Label59.AutoSize = True
        Label59.Location = New Point(480, 151)
        Label59.Name = "Label59"
        Label59.Size = New Size(45, 20)
        Label59.TabIndex = 29
        Label59.Text = "$/ton"
        ' 
        ' Label60
        ' 
        Label60.AutoSize = True
        Label60.Location = New Point(393, 151)
        Label60.Name = "Label60"
        Label60.Size = New Size(26, 20)
        Label60.TabIndex = 30
        Label60.Text = "$K"
        ' 
        ' txtItem3Name
        ' 
        txtItem3Name.Location = New Point(181, 113)
        txtItem3Name.Margin = New Padding(3, 4, 3, 4)
        txtItem3Name.Name = "txtItem3Name"
        txtItem3Name.Size = New Size(143, 27)
        txtItem3Name.TabIndex = 28
        ' 
        ' txtItem3Var
        ' 
        txtItem3Var.Location = New Point(428, 113)
        txtItem3Var.Margin = New Padding(3, 4, 3, 4)
        txtItem3Var.Name = "txtItem3Var"
        txtItem3Var.Size = New Size(51, 27)
        txtItem3Var.TabIndex = 26
        txtItem3Var.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtItem3Fixed
        ' 
        txtItem3Fixed.Location = New Point(338, 113)
        txtItem3Fixed.Margin = New Padding(3, 4, 3, 4)
        txtItem3Fixed.Name = "txtItem3Fixed"
        txtItem3Fixed.Size = New Size(51, 27)
        txtItem3Fixed.TabIndex = 27
        txtItem3Fixed.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label43
        ' 
        Label43.AutoSize = True
        Label43.Location = New Point(480, 116)
        Label43.Name = "Label43"
        Label43.Size = New Size(45, 20)
        Label43.TabIndex = 24
        Label43.Text = "$/ton"
        ' 
        ' Label58
        ' 
        Label58.AutoSize = True
        Label58.Location = New Point(393, 116)
        Label58.Name = "Label58"
        Label58.Size = New Size(26, 20)
        Label58.TabIndex = 25
        Label58.Text = "$K"
        ' 
        ' txtItem2Name
        ' 
        txtItem2Name.Location = New Point(181, 78)
        txtItem2Name.Margin = New Padding(3, 4, 3, 4)
        txtItem2Name.Name = "txtItem2Name"
        txtItem2Name.Size = New Size(143, 27)
        txtItem2Name.TabIndex = 23
        ' 
        ' txtItem2Var
        ' 
        txtItem2Var.Location = New Point(428, 78)
        txtItem2Var.Margin = New Padding(3, 4, 3, 4)
        txtItem2Var.Name = "txtItem2Var"
        txtItem2Var.Size = New Size(51, 27)
        txtItem2Var.TabIndex = 21
        txtItem2Var.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtItem2Fixed
        ' 
        txtItem2Fixed.Location = New Point(338, 78)
        txtItem2Fixed.Margin = New Padding(3, 4, 3, 4)
        txtItem2Fixed.Name = "txtItem2Fixed"
        txtItem2Fixed.Size = New Size(51, 27)
        txtItem2Fixed.TabIndex = 22
        txtItem2Fixed.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label41
        ' 
        Label41.AutoSize = True
        Label41.Location = New Point(480, 81)
        Label41.Name = "Label41"
        Label41.Size = New Size(45, 20)
        Label41.TabIndex = 19
        Label41.Text = "$/ton"
        ' 
        ' Label42
        ' 
        Label42.AutoSize = True
        Label42.Location = New Point(393, 81)
        Label42.Name = "Label42"
        Label42.Size = New Size(26, 20)
        Label42.TabIndex = 20
        Label42.Text = "$K"
        ' 
        ' txtItem1Name
        ' 
        txtItem1Name.Location = New Point(181, 43)
        txtItem1Name.Margin = New Padding(3, 4, 3, 4)
        txtItem1Name.Name = "txtItem1Name"
        txtItem1Name.Size = New Size(143, 27)
        txtItem1Name.TabIndex = 18
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Location = New Point(17, 151)
        Label36.Name = "Label36"
        Label36.Size = New Size(156, 20)
        Label36.TabIndex = 17
        Label36.Text = "Additional OPEX item:"
        ' 
        ' Label35
        ' 
        Label35.AutoSize = True
        Label35.Location = New Point(17, 116)
        Label35.Name = "Label35"
        Label35.Size = New Size(156, 20)
        Label35.TabIndex = 17
        Label35.Text = "Additional OPEX item:"
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Location = New Point(17, 81)
        Label34.Name = "Label34"
        Label34.Size = New Size(158, 20)
        Label34.TabIndex = 17
        Label34.Text = "Additional COGS item:"
        ' 
        ' lblPLVar
        ' 
        lblPLVar.AutoSize = True
        lblPLVar.Location = New Point(420, 17)
        lblPLVar.Name = "lblPLVar"
        lblPLVar.Size = New Size(80, 20)
        lblPLVar.TabIndex = 17
        lblPLVar.Text = "Variable ⓘ"
        ' 
        ' lblPLFixed
        ' 
        lblPLFixed.AutoSize = True
        lblPLFixed.Location = New Point(339, 17)
        lblPLFixed.Name = "lblPLFixed"
        lblPLFixed.Size = New Size(61, 20)
        lblPLFixed.TabIndex = 17
        lblPLFixed.Text = "Fixed ⓘ"
        ' 
        ' lblPLName
        ' 
        lblPLName.AutoSize = True
        lblPLName.Location = New Point(221, 17)
        lblPLName.Name = "lblPLName"
        lblPLName.Size = New Size(66, 20)
        lblPLName.TabIndex = 17
        lblPLName.Text = "Name ⓘ"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Location = New Point(17, 46)
        Label33.Name = "Label33"
        Label33.Size = New Size(158, 20)
        Label33.TabIndex = 17
        Label33.Text = "Additional COGS item:"
        ' 
        ' txtItem1Var
        ' 
        txtItem1Var.Location = New Point(428, 43)
        txtItem1Var.Margin = New Padding(3, 4, 3, 4)
        txtItem1Var.Name = "txtItem1Var"
        txtItem1Var.Size = New Size(51, 27)
        txtItem1Var.TabIndex = 12
        txtItem1Var.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtItem1Fixed
        ' 
        txtItem1Fixed.Location = New Point(338, 43)
        txtItem1Fixed.Margin = New Padding(3, 4, 3, 4)
        txtItem1Fixed.Name = "txtItem1Fixed"
        txtItem1Fixed.Size = New Size(51, 27)
        txtItem1Fixed.TabIndex = 12
        txtItem1Fixed.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.Location = New Point(480, 46)
        Label40.Name = "Label40"
        Label40.Size = New Size(45, 20)
        Label40.TabIndex = 10
        Label40.Text = "$/ton"
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.Location = New Point(393, 46)
        Label32.Name = "Label32"
        Label32.Size = New Size(26, 20)
        Label32.TabIndex = 10
        Label32.Text = "$K"
        ' 
        ' frmProcessProps
        ' 
        AcceptButton = btnOK
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        CancelButton = btnCancel
        ClientSize = New Size(1150, 1002)
        Controls.Add(grbPLItems)
        Controls.Add(grbShut)
        Controls.Add(grbOverHead)
        Controls.Add(grbMain)
        Controls.Add(btnCancel)
        Controls.Add(btnOK)
        Location = New Point(700, 100)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmProcessProps"
        StartPosition = FormStartPosition.CenterParent
        Text = "Process Properties"
        WindowState = FormWindowState.Maximized
        grbMain.ResumeLayout(False)
        grbMain.PerformLayout()
        CType(nudDays, ComponentModel.ISupportInitialize).EndInit()
        CType(nudShifts, ComponentModel.ISupportInitialize).EndInit()
        CType(nudUtilization, ComponentModel.ISupportInitialize).EndInit()
        grbOverHead.ResumeLayout(False)
        grbOverHead.PerformLayout()
        grbShut.ResumeLayout(False)
        grbShut.PerformLayout()
        grbPLItems.ResumeLayout(False)
        grbPLItems.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents lblProcessName As Label
    Friend WithEvents txtProcessName As TextBox
    Friend WithEvents lblProductName As Label
    Friend WithEvents txtProductName As TextBox
    Friend WithEvents lblVolume As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents txtAnnualVolume As TextBox
    Friend WithEvents txtKWHrCost As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLaborRate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents grbMain As GroupBox
    Friend WithEvents grbOverHead As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtIndirectLaborFTE As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtIndirectLaborRate As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtThroughput As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtEquipmentCost As TextBox
    Friend WithEvents txtUtilitiesLaborFTE As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtUtilitiesEnergy As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents txtUtilitiesMaintenance As TextBox
    Friend WithEvents txtFacilityOverheadPercent As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtQualityCompliance As TextBox
    Friend WithEvents txtFacilityRent As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents grbShut As GroupBox
    Friend WithEvents Label46 As Label
    Friend WithEvents txtStartupShutdownHours As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents txtStartupScheduledHours As TextBox
    Friend WithEvents txtMaterialLossPercent As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents txtFacilityWhole As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents rdbFootBlock As RadioButton
    Friend WithEvents rdbFootSingle As RadioButton
    Friend WithEvents Label15 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtUtilitiesFootprint As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents txtSUSDCrewSize As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents nudDays As NumericUpDown
    Friend WithEvents nudShifts As NumericUpDown
    Friend WithEvents nudUtilization As NumericUpDown
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents txtCleaningCost As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents txtOtherInvestment As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents grbPLItems As GroupBox
    Friend WithEvents txtItem1Name As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents txtItem4Name As TextBox
    Friend WithEvents txtItem4Var As TextBox
    Friend WithEvents txtItem4Fixed As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
    Friend WithEvents txtItem3Name As TextBox
    Friend WithEvents txtItem3Var As TextBox
    Friend WithEvents txtItem3Fixed As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents Label58 As Label
    Friend WithEvents txtItem2Name As TextBox
    Friend WithEvents txtItem2Var As TextBox
    Friend WithEvents txtItem2Fixed As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents lblPLVar As Label
    Friend WithEvents lblPLFixed As Label
    Friend WithEvents lblPLName As Label
    Friend WithEvents txtItem1Var As TextBox
    Friend WithEvents txtItem1Fixed As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents ToolTip1 As ToolTip
End Class
