<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyzeEquipment
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalyzeEquipment))
        Label7 = New Label()
        lblTopTitle = New Label()
        GroupBox1 = New GroupBox()
        dgvEquipmentAlternatives = New DataGridView()
        clmBlock = New DataGridViewTextBoxColumn()
        clmMake = New DataGridViewTextBoxColumn()
        clmModel = New DataGridViewTextBoxColumn()
        clmType = New DataGridViewTextBoxColumn()
        clmImage = New DataGridViewTextBoxColumn()
        clmCost = New DataGridViewTextBoxColumn()
        clmMaintenance = New DataGridViewTextBoxColumn()
        clmLabor = New DataGridViewTextBoxColumn()
        clmEnergy = New DataGridViewTextBoxColumn()
        clmFootprint = New DataGridViewTextBoxColumn()
        clmCapacity = New DataGridViewTextBoxColumn()
        btnBrowse4 = New Button()
        btnBrowse3 = New Button()
        btnBrowse2 = New Button()
        txtCapacity4 = New TextBox()
        txtCapacity3 = New TextBox()
        txtCapacity2 = New TextBox()
        txtCapacity1 = New TextBox()
        Label16 = New Label()
        pcbEquip4 = New PictureBox()
        txtFootprint4 = New TextBox()
        pcbEquip3 = New PictureBox()
        txtFootprint3 = New TextBox()
        pcbEquip2 = New PictureBox()
        txtEnergy4 = New TextBox()
        txtFootprint2 = New TextBox()
        txtEnergy3 = New TextBox()
        pcbEquip1 = New PictureBox()
        txtLabor4 = New TextBox()
        txtEnergy2 = New TextBox()
        txtLabor3 = New TextBox()
        txtFootprint1 = New TextBox()
        txtMaint4 = New TextBox()
        txtLabor2 = New TextBox()
        txtMaint3 = New TextBox()
        txtEnergy1 = New TextBox()
        txtCost4 = New TextBox()
        txtMaint2 = New TextBox()
        txtCost3 = New TextBox()
        txtLabor1 = New TextBox()
        txtImage4 = New TextBox()
        txtCost2 = New TextBox()
        txtImage3 = New TextBox()
        txtMaint1 = New TextBox()
        txtType4 = New TextBox()
        txtImage2 = New TextBox()
        txtType3 = New TextBox()
        txtCost1 = New TextBox()
        txtModel4 = New TextBox()
        txtType2 = New TextBox()
        txtModel3 = New TextBox()
        txtImage1 = New TextBox()
        txtMake4 = New TextBox()
        txtModel2 = New TextBox()
        txtMake3 = New TextBox()
        txtType1 = New TextBox()
        txtMake2 = New TextBox()
        txtModel1 = New TextBox()
        txtMake1 = New TextBox()
        Label12 = New Label()
        Label11 = New Label()
        Label10 = New Label()
        Label9 = New Label()
        Label8 = New Label()
        Label6 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Label15 = New Label()
        Label14 = New Label()
        Label13 = New Label()
        Label5 = New Label()
        Label2 = New Label()
        Label1 = New Label()
        Column6 = New DataGridViewTextBoxColumn()
        dgvSensitivity = New DataGridView()
        Column4 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewTextBoxColumn()
        GroupBox2 = New GroupBox()
        GroupBox3 = New GroupBox()
        Label24 = New Label()
        Label23 = New Label()
        Label20 = New Label()
        lblHours = New Label()
        nudDays = New NumericUpDown()
        NudShifts = New NumericUpDown()
        nudUtilization = New NumericUpDown()
        Label19 = New Label()
        Label22 = New Label()
        Label21 = New Label()
        Label18 = New Label()
        Label17 = New Label()
        ToolStrip1 = New ToolStrip()
        cboBlocks = New ToolStripComboBox()
        ToolStripCloseNoSave = New ToolStripButton()
        ToolStripCloseSave = New ToolStripButton()
        ToolStripAISuggest = New ToolStripButton()
        ToolStripCalc = New ToolStripButton()
        ToolStripAIAnalytics = New ToolStripButton()
        ToolStripPowerPointExport = New ToolStripButton()
        ToolStripExcelExport = New ToolStripButton()
        ToolStripSwap = New ToolStripDropDownButton()
        SwapWithAlt2ToolStripMenuItem = New ToolStripMenuItem()
        SwapWithAlt3ToolStripMenuItem = New ToolStripMenuItem()
        SwapWithAlt4ToolStripMenuItem = New ToolStripMenuItem()
        GroupBox1.SuspendLayout()
        CType(dgvEquipmentAlternatives, ComponentModel.ISupportInitialize).BeginInit()
        CType(pcbEquip4, ComponentModel.ISupportInitialize).BeginInit()
        CType(pcbEquip3, ComponentModel.ISupportInitialize).BeginInit()
        CType(pcbEquip2, ComponentModel.ISupportInitialize).BeginInit()
        CType(pcbEquip1, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgvSensitivity, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        GroupBox3.SuspendLayout()
        CType(nudDays, ComponentModel.ISupportInitialize).BeginInit()
        CType(NudShifts, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudUtilization, ComponentModel.ISupportInitialize).BeginInit()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BorderStyle = BorderStyle.Fixed3D
        Label7.Image = CType(resources.GetObject("Label7.Image"), Image)
        Label7.Location = New Point(32, 361)
        Label7.Name = "Label7"
        Label7.Size = New Size(33, 419)
        Label7.TabIndex = 5
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblTopTitle
        ' 
        lblTopTitle.BorderStyle = BorderStyle.Fixed3D
        lblTopTitle.FlatStyle = FlatStyle.Popup
        lblTopTitle.Location = New Point(71, 279)
        lblTopTitle.Name = "lblTopTitle"
        lblTopTitle.Size = New Size(538, 41)
        lblTopTitle.TabIndex = 4
        lblTopTitle.Text = "Cost of Equipment"
        lblTopTitle.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(dgvEquipmentAlternatives)
        GroupBox1.Controls.Add(btnBrowse4)
        GroupBox1.Controls.Add(btnBrowse3)
        GroupBox1.Controls.Add(btnBrowse2)
        GroupBox1.Controls.Add(txtCapacity4)
        GroupBox1.Controls.Add(txtCapacity3)
        GroupBox1.Controls.Add(txtCapacity2)
        GroupBox1.Controls.Add(txtCapacity1)
        GroupBox1.Controls.Add(Label16)
        GroupBox1.Controls.Add(pcbEquip4)
        GroupBox1.Controls.Add(txtFootprint4)
        GroupBox1.Controls.Add(pcbEquip3)
        GroupBox1.Controls.Add(txtFootprint3)
        GroupBox1.Controls.Add(pcbEquip2)
        GroupBox1.Controls.Add(txtEnergy4)
        GroupBox1.Controls.Add(txtFootprint2)
        GroupBox1.Controls.Add(txtEnergy3)
        GroupBox1.Controls.Add(pcbEquip1)
        GroupBox1.Controls.Add(txtLabor4)
        GroupBox1.Controls.Add(txtEnergy2)
        GroupBox1.Controls.Add(txtLabor3)
        GroupBox1.Controls.Add(txtFootprint1)
        GroupBox1.Controls.Add(txtMaint4)
        GroupBox1.Controls.Add(txtLabor2)
        GroupBox1.Controls.Add(txtMaint3)
        GroupBox1.Controls.Add(txtEnergy1)
        GroupBox1.Controls.Add(txtCost4)
        GroupBox1.Controls.Add(txtMaint2)
        GroupBox1.Controls.Add(txtCost3)
        GroupBox1.Controls.Add(txtLabor1)
        GroupBox1.Controls.Add(txtImage4)
        GroupBox1.Controls.Add(txtCost2)
        GroupBox1.Controls.Add(txtImage3)
        GroupBox1.Controls.Add(txtMaint1)
        GroupBox1.Controls.Add(txtType4)
        GroupBox1.Controls.Add(txtImage2)
        GroupBox1.Controls.Add(txtType3)
        GroupBox1.Controls.Add(txtCost1)
        GroupBox1.Controls.Add(txtModel4)
        GroupBox1.Controls.Add(txtType2)
        GroupBox1.Controls.Add(txtModel3)
        GroupBox1.Controls.Add(txtImage1)
        GroupBox1.Controls.Add(txtMake4)
        GroupBox1.Controls.Add(txtModel2)
        GroupBox1.Controls.Add(txtMake3)
        GroupBox1.Controls.Add(txtType1)
        GroupBox1.Controls.Add(txtMake2)
        GroupBox1.Controls.Add(txtModel1)
        GroupBox1.Controls.Add(txtMake1)
        GroupBox1.Controls.Add(Label12)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(Label10)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Controls.Add(Label13)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Font = New Font("Segoe UI", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(14, 93)
        GroupBox1.Margin = New Padding(3, 4, 3, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(3, 4, 3, 4)
        GroupBox1.Size = New Size(974, 799)
        GroupBox1.TabIndex = 9
        GroupBox1.TabStop = False
        GroupBox1.Text = "Data"
        ' 
        ' dgvEquipmentAlternatives
        ' 
        dgvEquipmentAlternatives.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvEquipmentAlternatives.Columns.AddRange(New DataGridViewColumn() {clmBlock, clmMake, clmModel, clmType, clmImage, clmCost, clmMaintenance, clmLabor, clmEnergy, clmFootprint, clmCapacity})
        dgvEquipmentAlternatives.Location = New Point(79, 79)
        dgvEquipmentAlternatives.Margin = New Padding(3, 4, 3, 4)
        dgvEquipmentAlternatives.Name = "dgvEquipmentAlternatives"
        dgvEquipmentAlternatives.RowHeadersWidth = 51
        dgvEquipmentAlternatives.RowTemplate.Height = 24
        dgvEquipmentAlternatives.Size = New Size(498, 239)
        dgvEquipmentAlternatives.TabIndex = 13
        dgvEquipmentAlternatives.Visible = False
        ' 
        ' clmBlock
        ' 
        clmBlock.HeaderText = "Block Number"
        clmBlock.MinimumWidth = 6
        clmBlock.Name = "clmBlock"
        clmBlock.Width = 125
        ' 
        ' clmMake
        ' 
        clmMake.HeaderText = "Make"
        clmMake.MinimumWidth = 6
        clmMake.Name = "clmMake"
        clmMake.Width = 125
        ' 
        ' clmModel
        ' 
        clmModel.HeaderText = "Model"
        clmModel.MinimumWidth = 6
        clmModel.Name = "clmModel"
        clmModel.Width = 125
        ' 
        ' clmType
        ' 
        clmType.HeaderText = "Type"
        clmType.MinimumWidth = 6
        clmType.Name = "clmType"
        clmType.Width = 125
        ' 
        ' clmImage
        ' 
        clmImage.HeaderText = "Image"
        clmImage.MinimumWidth = 6
        clmImage.Name = "clmImage"
        clmImage.Width = 125
        ' 
        ' clmCost
        ' 
        clmCost.HeaderText = "Installed Cost"
        clmCost.MinimumWidth = 6
        clmCost.Name = "clmCost"
        clmCost.Width = 125
        ' 
        ' clmMaintenance
        ' 
        clmMaintenance.HeaderText = "Maintenance"
        clmMaintenance.MinimumWidth = 6
        clmMaintenance.Name = "clmMaintenance"
        clmMaintenance.Width = 125
        ' 
        ' clmLabor
        ' 
        clmLabor.HeaderText = "Labor"
        clmLabor.MinimumWidth = 6
        clmLabor.Name = "clmLabor"
        clmLabor.Width = 125
        ' 
        ' clmEnergy
        ' 
        clmEnergy.HeaderText = "Energy"
        clmEnergy.MinimumWidth = 6
        clmEnergy.Name = "clmEnergy"
        clmEnergy.Width = 125
        ' 
        ' clmFootprint
        ' 
        clmFootprint.HeaderText = "Footprint"
        clmFootprint.MinimumWidth = 6
        clmFootprint.Name = "clmFootprint"
        clmFootprint.Width = 125
        ' 
        ' clmCapacity
        ' 
        clmCapacity.HeaderText = "Capacity"
        clmCapacity.MinimumWidth = 6
        clmCapacity.Name = "clmCapacity"
        clmCapacity.Width = 125
        ' 
        ' btnBrowse4
        ' 
        btnBrowse4.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnBrowse4.Location = New Point(928, 489)
        btnBrowse4.Margin = New Padding(3, 4, 3, 4)
        btnBrowse4.Name = "btnBrowse4"
        btnBrowse4.Size = New Size(27, 35)
        btnBrowse4.TabIndex = 12
        btnBrowse4.Text = "..."
        btnBrowse4.UseVisualStyleBackColor = True
        ' 
        ' btnBrowse3
        ' 
        btnBrowse3.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnBrowse3.Location = New Point(725, 487)
        btnBrowse3.Margin = New Padding(3, 4, 3, 4)
        btnBrowse3.Name = "btnBrowse3"
        btnBrowse3.Size = New Size(27, 35)
        btnBrowse3.TabIndex = 11
        btnBrowse3.Text = "..."
        btnBrowse3.UseVisualStyleBackColor = True
        ' 
        ' btnBrowse2
        ' 
        btnBrowse2.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnBrowse2.Location = New Point(522, 487)
        btnBrowse2.Margin = New Padding(3, 4, 3, 4)
        btnBrowse2.Name = "btnBrowse2"
        btnBrowse2.Size = New Size(27, 35)
        btnBrowse2.TabIndex = 10
        btnBrowse2.Text = "..."
        btnBrowse2.UseVisualStyleBackColor = True
        ' 
        ' txtCapacity4
        ' 
        txtCapacity4.Location = New Point(771, 744)
        txtCapacity4.Margin = New Padding(3, 4, 3, 4)
        txtCapacity4.Name = "txtCapacity4"
        txtCapacity4.Size = New Size(182, 30)
        txtCapacity4.TabIndex = 6
        ' 
        ' txtCapacity3
        ' 
        txtCapacity3.Location = New Point(569, 744)
        txtCapacity3.Margin = New Padding(3, 4, 3, 4)
        txtCapacity3.Name = "txtCapacity3"
        txtCapacity3.Size = New Size(182, 30)
        txtCapacity3.TabIndex = 7
        ' 
        ' txtCapacity2
        ' 
        txtCapacity2.Location = New Point(366, 744)
        txtCapacity2.Margin = New Padding(3, 4, 3, 4)
        txtCapacity2.Name = "txtCapacity2"
        txtCapacity2.Size = New Size(182, 30)
        txtCapacity2.TabIndex = 8
        ' 
        ' txtCapacity1
        ' 
        txtCapacity1.Location = New Point(162, 744)
        txtCapacity1.Margin = New Padding(3, 4, 3, 4)
        txtCapacity1.Name = "txtCapacity1"
        txtCapacity1.ReadOnly = True
        txtCapacity1.Size = New Size(182, 30)
        txtCapacity1.TabIndex = 9
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(26, 743)
        Label16.Name = "Label16"
        Label16.Size = New Size(139, 23)
        Label16.TabIndex = 5
        Label16.Text = "Capacity (ton/hr)"
        ' 
        ' pcbEquip4
        ' 
        pcbEquip4.Location = New Point(773, 101)
        pcbEquip4.Margin = New Padding(3, 4, 3, 4)
        pcbEquip4.Name = "pcbEquip4"
        pcbEquip4.Size = New Size(183, 251)
        pcbEquip4.TabIndex = 4
        pcbEquip4.TabStop = False
        ' 
        ' txtFootprint4
        ' 
        txtFootprint4.Location = New Point(771, 696)
        txtFootprint4.Margin = New Padding(3, 4, 3, 4)
        txtFootprint4.Name = "txtFootprint4"
        txtFootprint4.Size = New Size(182, 30)
        txtFootprint4.TabIndex = 3
        ' 
        ' pcbEquip3
        ' 
        pcbEquip3.Location = New Point(570, 101)
        pcbEquip3.Margin = New Padding(3, 4, 3, 4)
        pcbEquip3.Name = "pcbEquip3"
        pcbEquip3.Size = New Size(182, 251)
        pcbEquip3.TabIndex = 4
        pcbEquip3.TabStop = False
        ' 
        ' txtFootprint3
        ' 
        txtFootprint3.Location = New Point(569, 696)
        txtFootprint3.Margin = New Padding(3, 4, 3, 4)
        txtFootprint3.Name = "txtFootprint3"
        txtFootprint3.Size = New Size(182, 30)
        txtFootprint3.TabIndex = 3
        ' 
        ' pcbEquip2
        ' 
        pcbEquip2.Location = New Point(367, 101)
        pcbEquip2.Margin = New Padding(3, 4, 3, 4)
        pcbEquip2.Name = "pcbEquip2"
        pcbEquip2.Size = New Size(183, 251)
        pcbEquip2.TabIndex = 4
        pcbEquip2.TabStop = False
        ' 
        ' txtEnergy4
        ' 
        txtEnergy4.Location = New Point(771, 656)
        txtEnergy4.Margin = New Padding(3, 4, 3, 4)
        txtEnergy4.Name = "txtEnergy4"
        txtEnergy4.Size = New Size(182, 30)
        txtEnergy4.TabIndex = 3
        ' 
        ' txtFootprint2
        ' 
        txtFootprint2.Location = New Point(366, 696)
        txtFootprint2.Margin = New Padding(3, 4, 3, 4)
        txtFootprint2.Name = "txtFootprint2"
        txtFootprint2.Size = New Size(182, 30)
        txtFootprint2.TabIndex = 3
        ' 
        ' txtEnergy3
        ' 
        txtEnergy3.Location = New Point(569, 656)
        txtEnergy3.Margin = New Padding(3, 4, 3, 4)
        txtEnergy3.Name = "txtEnergy3"
        txtEnergy3.Size = New Size(182, 30)
        txtEnergy3.TabIndex = 3
        ' 
        ' pcbEquip1
        ' 
        pcbEquip1.Location = New Point(163, 101)
        pcbEquip1.Margin = New Padding(3, 4, 3, 4)
        pcbEquip1.Name = "pcbEquip1"
        pcbEquip1.Size = New Size(183, 251)
        pcbEquip1.TabIndex = 4
        pcbEquip1.TabStop = False
        ' 
        ' txtLabor4
        ' 
        txtLabor4.Location = New Point(771, 615)
        txtLabor4.Margin = New Padding(3, 4, 3, 4)
        txtLabor4.Name = "txtLabor4"
        txtLabor4.Size = New Size(182, 30)
        txtLabor4.TabIndex = 3
        ' 
        ' txtEnergy2
        ' 
        txtEnergy2.Location = New Point(366, 656)
        txtEnergy2.Margin = New Padding(3, 4, 3, 4)
        txtEnergy2.Name = "txtEnergy2"
        txtEnergy2.Size = New Size(182, 30)
        txtEnergy2.TabIndex = 3
        ' 
        ' txtLabor3
        ' 
        txtLabor3.Location = New Point(569, 615)
        txtLabor3.Margin = New Padding(3, 4, 3, 4)
        txtLabor3.Name = "txtLabor3"
        txtLabor3.Size = New Size(182, 30)
        txtLabor3.TabIndex = 3
        ' 
        ' txtFootprint1
        ' 
        txtFootprint1.Location = New Point(163, 696)
        txtFootprint1.Margin = New Padding(3, 4, 3, 4)
        txtFootprint1.Name = "txtFootprint1"
        txtFootprint1.ReadOnly = True
        txtFootprint1.Size = New Size(182, 30)
        txtFootprint1.TabIndex = 3
        ' 
        ' txtMaint4
        ' 
        txtMaint4.Location = New Point(771, 571)
        txtMaint4.Margin = New Padding(3, 4, 3, 4)
        txtMaint4.Name = "txtMaint4"
        txtMaint4.Size = New Size(182, 30)
        txtMaint4.TabIndex = 3
        ' 
        ' txtLabor2
        ' 
        txtLabor2.Location = New Point(366, 615)
        txtLabor2.Margin = New Padding(3, 4, 3, 4)
        txtLabor2.Name = "txtLabor2"
        txtLabor2.Size = New Size(182, 30)
        txtLabor2.TabIndex = 3
        ' 
        ' txtMaint3
        ' 
        txtMaint3.Location = New Point(569, 571)
        txtMaint3.Margin = New Padding(3, 4, 3, 4)
        txtMaint3.Name = "txtMaint3"
        txtMaint3.Size = New Size(182, 30)
        txtMaint3.TabIndex = 3
        ' 
        ' txtEnergy1
        ' 
        txtEnergy1.Location = New Point(163, 656)
        txtEnergy1.Margin = New Padding(3, 4, 3, 4)
        txtEnergy1.Name = "txtEnergy1"
        txtEnergy1.ReadOnly = True
        txtEnergy1.Size = New Size(182, 30)
        txtEnergy1.TabIndex = 3
        ' 
        ' txtCost4
        ' 
        txtCost4.Location = New Point(771, 528)
        txtCost4.Margin = New Padding(3, 4, 3, 4)
        txtCost4.Name = "txtCost4"
        txtCost4.Size = New Size(182, 30)
        txtCost4.TabIndex = 3
        ' 
        ' txtMaint2
        ' 
        txtMaint2.Location = New Point(366, 571)
        txtMaint2.Margin = New Padding(3, 4, 3, 4)
        txtMaint2.Name = "txtMaint2"
        txtMaint2.Size = New Size(182, 30)
        txtMaint2.TabIndex = 3
        ' 
        ' txtCost3
        ' 
        txtCost3.Location = New Point(569, 528)
        txtCost3.Margin = New Padding(3, 4, 3, 4)
        txtCost3.Name = "txtCost3"
        txtCost3.Size = New Size(182, 30)
        txtCost3.TabIndex = 3
        ' 
        ' txtLabor1
        ' 
        txtLabor1.Location = New Point(163, 615)
        txtLabor1.Margin = New Padding(3, 4, 3, 4)
        txtLabor1.Name = "txtLabor1"
        txtLabor1.ReadOnly = True
        txtLabor1.Size = New Size(182, 30)
        txtLabor1.TabIndex = 3
        ' 
        ' txtImage4
        ' 
        txtImage4.Location = New Point(771, 488)
        txtImage4.Margin = New Padding(3, 4, 3, 4)
        txtImage4.Name = "txtImage4"
        txtImage4.Size = New Size(158, 30)
        txtImage4.TabIndex = 3
        ' 
        ' txtCost2
        ' 
        txtCost2.Location = New Point(366, 528)
        txtCost2.Margin = New Padding(3, 4, 3, 4)
        txtCost2.Name = "txtCost2"
        txtCost2.Size = New Size(182, 30)
        txtCost2.TabIndex = 3
        ' 
        ' txtImage3
        ' 
        txtImage3.Location = New Point(569, 488)
        txtImage3.Margin = New Padding(3, 4, 3, 4)
        txtImage3.Name = "txtImage3"
        txtImage3.Size = New Size(156, 30)
        txtImage3.TabIndex = 3
        ' 
        ' txtMaint1
        ' 
        txtMaint1.Location = New Point(163, 571)
        txtMaint1.Margin = New Padding(3, 4, 3, 4)
        txtMaint1.Name = "txtMaint1"
        txtMaint1.ReadOnly = True
        txtMaint1.Size = New Size(182, 30)
        txtMaint1.TabIndex = 3
        ' 
        ' txtType4
        ' 
        txtType4.Location = New Point(771, 447)
        txtType4.Margin = New Padding(3, 4, 3, 4)
        txtType4.Name = "txtType4"
        txtType4.Size = New Size(182, 30)
        txtType4.TabIndex = 3
        ' 
        ' txtImage2
        ' 
        txtImage2.Location = New Point(366, 488)
        txtImage2.Margin = New Padding(3, 4, 3, 4)
        txtImage2.Name = "txtImage2"
        txtImage2.Size = New Size(155, 30)
        txtImage2.TabIndex = 3
        ' 
        ' txtType3
        ' 
        txtType3.Location = New Point(569, 447)
        txtType3.Margin = New Padding(3, 4, 3, 4)
        txtType3.Name = "txtType3"
        txtType3.Size = New Size(182, 30)
        txtType3.TabIndex = 3
        ' 
        ' txtCost1
        ' 
        txtCost1.Location = New Point(163, 528)
        txtCost1.Margin = New Padding(3, 4, 3, 4)
        txtCost1.Name = "txtCost1"
        txtCost1.ReadOnly = True
        txtCost1.Size = New Size(182, 30)
        txtCost1.TabIndex = 3
        ' 
        ' txtModel4
        ' 
        txtModel4.Location = New Point(771, 403)
        txtModel4.Margin = New Padding(3, 4, 3, 4)
        txtModel4.Name = "txtModel4"
        txtModel4.Size = New Size(182, 30)
        txtModel4.TabIndex = 3
        ' 
        ' txtType2
        ' 
        txtType2.Location = New Point(366, 447)
        txtType2.Margin = New Padding(3, 4, 3, 4)
        txtType2.Name = "txtType2"
        txtType2.Size = New Size(182, 30)
        txtType2.TabIndex = 3
        ' 
        ' txtModel3
        ' 
        txtModel3.Location = New Point(569, 403)
        txtModel3.Margin = New Padding(3, 4, 3, 4)
        txtModel3.Name = "txtModel3"
        txtModel3.Size = New Size(182, 30)
        txtModel3.TabIndex = 3
        ' 
        ' txtImage1
        ' 
        txtImage1.Location = New Point(163, 488)
        txtImage1.Margin = New Padding(3, 4, 3, 4)
        txtImage1.Name = "txtImage1"
        txtImage1.ReadOnly = True
        txtImage1.Size = New Size(182, 30)
        txtImage1.TabIndex = 3
        ' 
        ' txtMake4
        ' 
        txtMake4.Location = New Point(771, 360)
        txtMake4.Margin = New Padding(3, 4, 3, 4)
        txtMake4.Name = "txtMake4"
        txtMake4.Size = New Size(182, 30)
        txtMake4.TabIndex = 3
        ' 
        ' txtModel2
        ' 
        txtModel2.Location = New Point(366, 403)
        txtModel2.Margin = New Padding(3, 4, 3, 4)
        txtModel2.Name = "txtModel2"
        txtModel2.Size = New Size(182, 30)
        txtModel2.TabIndex = 3
        ' 
        ' txtMake3
        ' 
        txtMake3.Location = New Point(569, 360)
        txtMake3.Margin = New Padding(3, 4, 3, 4)
        txtMake3.Name = "txtMake3"
        txtMake3.Size = New Size(182, 30)
        txtMake3.TabIndex = 3
        ' 
        ' txtType1
        ' 
        txtType1.Location = New Point(163, 447)
        txtType1.Margin = New Padding(3, 4, 3, 4)
        txtType1.Name = "txtType1"
        txtType1.ReadOnly = True
        txtType1.Size = New Size(182, 30)
        txtType1.TabIndex = 3
        ' 
        ' txtMake2
        ' 
        txtMake2.Location = New Point(366, 360)
        txtMake2.Margin = New Padding(3, 4, 3, 4)
        txtMake2.Name = "txtMake2"
        txtMake2.Size = New Size(182, 30)
        txtMake2.TabIndex = 3
        ' 
        ' txtModel1
        ' 
        txtModel1.Location = New Point(163, 403)
        txtModel1.Margin = New Padding(3, 4, 3, 4)
        txtModel1.Name = "txtModel1"
        txtModel1.ReadOnly = True
        txtModel1.Size = New Size(182, 30)
        txtModel1.TabIndex = 3
        ' 
        ' txtMake1
        ' 
        txtMake1.Location = New Point(163, 360)
        txtMake1.Margin = New Padding(3, 4, 3, 4)
        txtMake1.Name = "txtMake1"
        txtMake1.ReadOnly = True
        txtMake1.Size = New Size(182, 30)
        txtMake1.TabIndex = 3
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(26, 697)
        Label12.Name = "Label12"
        Label12.Size = New Size(116, 23)
        Label12.TabIndex = 2
        Label12.Text = "Footprint (m²)"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(26, 653)
        Label11.Name = "Label11"
        Label11.Size = New Size(101, 23)
        Label11.TabIndex = 2
        Label11.Text = "Energy (kW)"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(26, 611)
        Label10.Name = "Label10"
        Label10.Size = New Size(94, 23)
        Label10.TabIndex = 2
        Label10.Text = "Labor (FTE)"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(26, 571)
        Label9.Name = "Label9"
        Label9.Size = New Size(141, 23)
        Label9.TabIndex = 2
        Label9.Text = "Annual maint. ($)"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(26, 529)
        Label8.Name = "Label8"
        Label8.Size = New Size(137, 23)
        Label8.TabIndex = 2
        Label8.Text = "Installed Cost ($)"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(26, 485)
        Label6.Name = "Label6"
        Label6.Size = New Size(58, 23)
        Label6.TabIndex = 2
        Label6.Text = "Image"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(26, 443)
        Label4.Name = "Label4"
        Label4.Size = New Size(45, 23)
        Label4.TabIndex = 2
        Label4.Text = "Type"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(26, 403)
        Label3.Name = "Label3"
        Label3.Size = New Size(58, 23)
        Label3.TabIndex = 2
        Label3.Text = "Model"
        ' 
        ' Label15
        ' 
        Label15.BorderStyle = BorderStyle.Fixed3D
        Label15.Location = New Point(773, 59)
        Label15.Name = "Label15"
        Label15.Size = New Size(183, 28)
        Label15.TabIndex = 2
        Label15.Text = "Alternative 4"
        Label15.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label14
        ' 
        Label14.BorderStyle = BorderStyle.Fixed3D
        Label14.Location = New Point(570, 59)
        Label14.Name = "Label14"
        Label14.Size = New Size(182, 28)
        Label14.TabIndex = 2
        Label14.Text = "Alternative 3"
        Label14.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label13
        ' 
        Label13.BorderStyle = BorderStyle.Fixed3D
        Label13.Location = New Point(367, 59)
        Label13.Name = "Label13"
        Label13.Size = New Size(183, 28)
        Label13.TabIndex = 2
        Label13.Text = "Alternative 2"
        Label13.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label5
        ' 
        Label5.BorderStyle = BorderStyle.Fixed3D
        Label5.Location = New Point(163, 59)
        Label5.Name = "Label5"
        Label5.Size = New Size(183, 28)
        Label5.TabIndex = 2
        Label5.Text = "Current Choice (Alt 1)"
        Label5.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(26, 361)
        Label2.Name = "Label2"
        Label2.Size = New Size(51, 23)
        Label2.TabIndex = 2
        Label2.Text = "Make"
        ' 
        ' Label1
        ' 
        Label1.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(163, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(792, 31)
        Label1.TabIndex = 1
        Label1.Text = "Equipment Choices"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Column6"
        Column6.MinimumWidth = 6
        Column6.Name = "Column6"
        Column6.Width = 125
        ' 
        ' dgvSensitivity
        ' 
        dgvSensitivity.AllowUserToAddRows = False
        dgvSensitivity.AllowUserToDeleteRows = False
        dgvSensitivity.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSensitivity.Columns.AddRange(New DataGridViewColumn() {Column4, Column5, Column6})
        dgvSensitivity.Location = New Point(71, 324)
        dgvSensitivity.Margin = New Padding(3, 4, 3, 4)
        dgvSensitivity.Name = "dgvSensitivity"
        dgvSensitivity.RowHeadersVisible = False
        dgvSensitivity.RowHeadersWidth = 51
        dgvSensitivity.RowTemplate.Height = 24
        dgvSensitivity.Size = New Size(573, 456)
        dgvSensitivity.TabIndex = 1
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Column4"
        Column4.MinimumWidth = 6
        Column4.Name = "Column4"
        Column4.Width = 125
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Column5"
        Column5.MinimumWidth = 6
        Column5.Name = "Column5"
        Column5.Width = 125
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(GroupBox3)
        GroupBox2.Controls.Add(lblHours)
        GroupBox2.Controls.Add(nudDays)
        GroupBox2.Controls.Add(NudShifts)
        GroupBox2.Controls.Add(nudUtilization)
        GroupBox2.Controls.Add(Label19)
        GroupBox2.Controls.Add(Label22)
        GroupBox2.Controls.Add(Label21)
        GroupBox2.Controls.Add(Label18)
        GroupBox2.Controls.Add(Label17)
        GroupBox2.Controls.Add(Label7)
        GroupBox2.Controls.Add(lblTopTitle)
        GroupBox2.Controls.Add(dgvSensitivity)
        GroupBox2.Font = New Font("Segoe UI", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox2.Location = New Point(1007, 93)
        GroupBox2.Margin = New Padding(3, 4, 3, 4)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New Padding(3, 4, 3, 4)
        GroupBox2.Size = New Size(653, 799)
        GroupBox2.TabIndex = 8
        GroupBox2.TabStop = False
        GroupBox2.Text = "Calculations"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(Label24)
        GroupBox3.Controls.Add(Label23)
        GroupBox3.Controls.Add(Label20)
        GroupBox3.Location = New Point(419, 27)
        GroupBox3.Margin = New Padding(3, 4, 3, 4)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Padding = New Padding(3, 4, 3, 4)
        GroupBox3.Size = New Size(215, 195)
        GroupBox3.TabIndex = 10
        GroupBox3.TabStop = False
        GroupBox3.Text = "Key for Colors"
        ' 
        ' Label24
        ' 
        Label24.BackColor = Color.Green
        Label24.Location = New Point(22, 145)
        Label24.Name = "Label24"
        Label24.Size = New Size(181, 29)
        Label24.TabIndex = 0
        Label24.Text = "Lowest Fully-Loaded"
        ' 
        ' Label23
        ' 
        Label23.BackColor = Color.FromArgb(CByte(0), CByte(192), CByte(0))
        Label23.Location = New Point(22, 99)
        Label23.Name = "Label23"
        Label23.Size = New Size(181, 29)
        Label23.TabIndex = 0
        Label23.Text = "Lowest Operating Costs"
        ' 
        ' Label20
        ' 
        Label20.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        Label20.Location = New Point(22, 52)
        Label20.Name = "Label20"
        Label20.Size = New Size(181, 29)
        Label20.TabIndex = 0
        Label20.Text = "Lowest Investment"
        ' 
        ' lblHours
        ' 
        lblHours.BorderStyle = BorderStyle.Fixed3D
        lblHours.Location = New Point(340, 190)
        lblHours.Name = "lblHours"
        lblHours.Size = New Size(58, 32)
        lblHours.TabIndex = 8
        lblHours.Text = "0"
        lblHours.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' nudDays
        ' 
        nudDays.Location = New Point(225, 145)
        nudDays.Margin = New Padding(3, 5, 3, 5)
        nudDays.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        nudDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudDays.Name = "nudDays"
        nudDays.Size = New Size(71, 30)
        nudDays.TabIndex = 7
        nudDays.Value = New Decimal(New Integer() {250, 0, 0, 0})
        ' 
        ' NudShifts
        ' 
        NudShifts.Location = New Point(225, 105)
        NudShifts.Margin = New Padding(3, 5, 3, 5)
        NudShifts.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        NudShifts.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        NudShifts.Name = "NudShifts"
        NudShifts.Size = New Size(71, 30)
        NudShifts.TabIndex = 7
        NudShifts.Value = New Decimal(New Integer() {1, 0, 0, 0})
        ' 
        ' nudUtilization
        ' 
        nudUtilization.Location = New Point(225, 60)
        nudUtilization.Margin = New Padding(3, 5, 3, 5)
        nudUtilization.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nudUtilization.Name = "nudUtilization"
        nudUtilization.Size = New Size(71, 30)
        nudUtilization.TabIndex = 7
        nudUtilization.Value = New Decimal(New Integer() {75, 0, 0, 0})
        ' 
        ' Label19
        ' 
        Label19.Font = New Font("Segoe UI", 10.2F)
        Label19.Location = New Point(35, 101)
        Label19.Name = "Label19"
        Label19.Size = New Size(155, 32)
        Label19.TabIndex = 6
        Label19.Text = "Number of Shifts:"
        Label19.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label22
        ' 
        Label22.Font = New Font("Segoe UI", 10.2F)
        Label22.Location = New Point(37, 188)
        Label22.Name = "Label22"
        Label22.Size = New Size(326, 32)
        Label22.TabIndex = 6
        Label22.Text = "Available Annual Production Hours:"
        Label22.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label21
        ' 
        Label21.Font = New Font("Segoe UI", 10.2F)
        Label21.Location = New Point(37, 145)
        Label21.Name = "Label21"
        Label21.Size = New Size(245, 32)
        Label21.TabIndex = 6
        Label21.Text = "Annual Working Days:"
        Label21.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label18
        ' 
        Label18.Font = New Font("Segoe UI", 10.2F)
        Label18.Location = New Point(35, 59)
        Label18.Name = "Label18"
        Label18.Size = New Size(155, 32)
        Label18.TabIndex = 6
        Label18.Text = "Line Yield (%):"
        Label18.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label17
        ' 
        Label17.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label17.Location = New Point(35, 27)
        Label17.Name = "Label17"
        Label17.Size = New Size(261, 32)
        Label17.TabIndex = 6
        Label17.Text = "Production Assumptions:"
        Label17.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.ImageScalingSize = New Size(40, 40)
        ToolStrip1.Items.AddRange(New ToolStripItem() {cboBlocks, ToolStripCloseNoSave, ToolStripCloseSave, ToolStripAISuggest, ToolStripCalc, ToolStripAIAnalytics, ToolStripPowerPointExport, ToolStripExcelExport, ToolStripSwap})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1682, 67)
        ToolStrip1.TabIndex = 16
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' cboBlocks
        ' 
        cboBlocks.Name = "cboBlocks"
        cboBlocks.Size = New Size(201, 67)
        cboBlocks.Text = "Select Unit Operation"
        cboBlocks.ToolTipText = "Select Unit Operation"
        ' 
        ' ToolStripCloseNoSave
        ' 
        ToolStripCloseNoSave.Alignment = ToolStripItemAlignment.Right
        ToolStripCloseNoSave.Image = My.Resources.CloseNoSave
        ToolStripCloseNoSave.ImageTransparentColor = Color.Magenta
        ToolStripCloseNoSave.Name = "ToolStripCloseNoSave"
        ToolStripCloseNoSave.Size = New Size(154, 64)
        ToolStripCloseNoSave.Text = "Close Without Saving"
        ToolStripCloseNoSave.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripCloseNoSave.ToolTipText = "Close this form without saving changes to memory or file."
        ' 
        ' ToolStripCloseSave
        ' 
        ToolStripCloseSave.Alignment = ToolStripItemAlignment.Right
        ToolStripCloseSave.Image = My.Resources.CloseandSave
        ToolStripCloseSave.ImageTransparentColor = Color.Magenta
        ToolStripCloseSave.Name = "ToolStripCloseSave"
        ToolStripCloseSave.Size = New Size(113, 64)
        ToolStripCloseSave.Text = "Save and Close"
        ToolStripCloseSave.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripCloseSave.ToolTipText = "Saves all equipment information to computer memory." & vbCrLf & "You’ll still need to save the project in the main form to record the changes to file."
        ' 
        ' ToolStripAISuggest
        ' 
        ToolStripAISuggest.Enabled = False
        ToolStripAISuggest.Image = My.Resources.AI
        ToolStripAISuggest.ImageTransparentColor = Color.Magenta
        ToolStripAISuggest.Name = "ToolStripAISuggest"
        ToolStripAISuggest.Size = New Size(111, 64)
        ToolStripAISuggest.Text = "AI Suggestions"
        ToolStripAISuggest.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripCalc
        ' 
        ToolStripCalc.Enabled = False
        ToolStripCalc.Image = My.Resources.AnalyzeEquipment
        ToolStripCalc.ImageTransparentColor = Color.Magenta
        ToolStripCalc.Name = "ToolStripCalc"
        ToolStripCalc.Size = New Size(80, 64)
        ToolStripCalc.Text = "Calc Costs"
        ToolStripCalc.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripAIAnalytics
        ' 
        ToolStripAIAnalytics.Enabled = False
        ToolStripAIAnalytics.Image = My.Resources.AI
        ToolStripAIAnalytics.ImageTransparentColor = Color.Magenta
        ToolStripAIAnalytics.Name = "ToolStripAIAnalytics"
        ToolStripAIAnalytics.Size = New Size(90, 64)
        ToolStripAIAnalytics.Text = "AI Analytics"
        ToolStripAIAnalytics.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripPowerPointExport
        ' 
        ToolStripPowerPointExport.Alignment = ToolStripItemAlignment.Right
        ToolStripPowerPointExport.Image = My.Resources.PowerpointExport
        ToolStripPowerPointExport.ImageTransparentColor = Color.Magenta
        ToolStripPowerPointExport.Name = "ToolStripPowerPointExport"
        ToolStripPowerPointExport.Size = New Size(133, 64)
        ToolStripPowerPointExport.Text = "PowerPoint Export"
        ToolStripPowerPointExport.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripExcelExport
        ' 
        ToolStripExcelExport.Alignment = ToolStripItemAlignment.Right
        ToolStripExcelExport.Image = My.Resources.ExcelExport
        ToolStripExcelExport.ImageTransparentColor = Color.Magenta
        ToolStripExcelExport.Name = "ToolStripExcelExport"
        ToolStripExcelExport.Size = New Size(94, 64)
        ToolStripExcelExport.Text = "Excel Export"
        ToolStripExcelExport.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripSwap
        ' 
        ToolStripSwap.DropDownItems.AddRange(New ToolStripItem() {SwapWithAlt2ToolStripMenuItem, SwapWithAlt3ToolStripMenuItem, SwapWithAlt4ToolStripMenuItem})
        ToolStripSwap.Enabled = False
        ToolStripSwap.Image = My.Resources.SwapAlt
        ToolStripSwap.ImageTransparentColor = Color.Magenta
        ToolStripSwap.Name = "ToolStripSwap"
        ToolStripSwap.Size = New Size(111, 64)
        ToolStripSwap.Text = "Swap Current"
        ToolStripSwap.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripSwap.ToolTipText = "Swap between Alt 1 and Alt 2-4"
        ' 
        ' SwapWithAlt2ToolStripMenuItem
        ' 
        SwapWithAlt2ToolStripMenuItem.Name = "SwapWithAlt2ToolStripMenuItem"
        SwapWithAlt2ToolStripMenuItem.Size = New Size(195, 26)
        SwapWithAlt2ToolStripMenuItem.Text = "Swap with Alt 2"
        ' 
        ' SwapWithAlt3ToolStripMenuItem
        ' 
        SwapWithAlt3ToolStripMenuItem.Name = "SwapWithAlt3ToolStripMenuItem"
        SwapWithAlt3ToolStripMenuItem.Size = New Size(195, 26)
        SwapWithAlt3ToolStripMenuItem.Text = "Swap with Alt 3"
        ' 
        ' SwapWithAlt4ToolStripMenuItem
        ' 
        SwapWithAlt4ToolStripMenuItem.Name = "SwapWithAlt4ToolStripMenuItem"
        SwapWithAlt4ToolStripMenuItem.Size = New Size(195, 26)
        SwapWithAlt4ToolStripMenuItem.Text = "Swap with Alt 4"
        ' 
        ' frmAnalyzeEquipment
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1682, 1053)
        Controls.Add(ToolStrip1)
        Controls.Add(GroupBox1)
        Controls.Add(GroupBox2)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmAnalyzeEquipment"
        StartPosition = FormStartPosition.CenterScreen
        Text = "frmAnalyzeEquipment"
        WindowState = FormWindowState.Maximized
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(dgvEquipmentAlternatives, ComponentModel.ISupportInitialize).EndInit()
        CType(pcbEquip4, ComponentModel.ISupportInitialize).EndInit()
        CType(pcbEquip3, ComponentModel.ISupportInitialize).EndInit()
        CType(pcbEquip2, ComponentModel.ISupportInitialize).EndInit()
        CType(pcbEquip1, ComponentModel.ISupportInitialize).EndInit()
        CType(dgvSensitivity, ComponentModel.ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        CType(nudDays, ComponentModel.ISupportInitialize).EndInit()
        CType(NudShifts, ComponentModel.ISupportInitialize).EndInit()
        CType(nudUtilization, ComponentModel.ISupportInitialize).EndInit()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label7 As Label
    Friend WithEvents lblTopTitle As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents dgvSensitivity As DataGridView
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents pcbEquip1 As PictureBox
    Friend WithEvents txtFootprint1 As TextBox
    Friend WithEvents txtEnergy1 As TextBox
    Friend WithEvents txtLabor1 As TextBox
    Friend WithEvents txtMaint1 As TextBox
    Friend WithEvents txtCost1 As TextBox
    Friend WithEvents txtImage1 As TextBox
    Friend WithEvents txtType1 As TextBox
    Friend WithEvents txtModel1 As TextBox
    Friend WithEvents txtMake1 As TextBox
    Friend WithEvents pcbEquip4 As PictureBox
    Friend WithEvents txtFootprint4 As TextBox
    Friend WithEvents pcbEquip3 As PictureBox
    Friend WithEvents txtFootprint3 As TextBox
    Friend WithEvents pcbEquip2 As PictureBox
    Friend WithEvents txtEnergy4 As TextBox
    Friend WithEvents txtFootprint2 As TextBox
    Friend WithEvents txtEnergy3 As TextBox
    Friend WithEvents txtLabor4 As TextBox
    Friend WithEvents txtEnergy2 As TextBox
    Friend WithEvents txtLabor3 As TextBox
    Friend WithEvents txtMaint4 As TextBox
    Friend WithEvents txtLabor2 As TextBox
    Friend WithEvents txtMaint3 As TextBox
    Friend WithEvents txtCost4 As TextBox
    Friend WithEvents txtMaint2 As TextBox
    Friend WithEvents txtCost3 As TextBox
    Friend WithEvents txtImage4 As TextBox
    Friend WithEvents txtCost2 As TextBox
    Friend WithEvents txtImage3 As TextBox
    Friend WithEvents txtType4 As TextBox
    Friend WithEvents txtImage2 As TextBox
    Friend WithEvents txtType3 As TextBox
    Friend WithEvents txtModel4 As TextBox
    Friend WithEvents txtType2 As TextBox
    Friend WithEvents txtModel3 As TextBox
    Friend WithEvents txtMake4 As TextBox
    Friend WithEvents txtModel2 As TextBox
    Friend WithEvents txtMake3 As TextBox
    Friend WithEvents txtMake2 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCapacity4 As TextBox
    Friend WithEvents txtCapacity3 As TextBox
    Friend WithEvents txtCapacity2 As TextBox
    Friend WithEvents txtCapacity1 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents nudDays As NumericUpDown
    Friend WithEvents NudShifts As NumericUpDown
    Friend WithEvents nudUtilization As NumericUpDown
    Friend WithEvents lblHours As Label
    Friend WithEvents btnCalc As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents btnBrowse2 As Button
    Friend WithEvents btnBrowse4 As Button
    Friend WithEvents btnBrowse3 As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripExcelExport As ToolStripButton
    Friend WithEvents ToolStripPowerPointExport As ToolStripButton
    Friend WithEvents dgvEquipmentAlternatives As DataGridView
    Friend WithEvents clmBlock As DataGridViewTextBoxColumn
    Friend WithEvents clmMake As DataGridViewTextBoxColumn
    Friend WithEvents clmModel As DataGridViewTextBoxColumn
    Friend WithEvents clmType As DataGridViewTextBoxColumn
    Friend WithEvents clmImage As DataGridViewTextBoxColumn
    Friend WithEvents clmCost As DataGridViewTextBoxColumn
    Friend WithEvents clmMaintenance As DataGridViewTextBoxColumn
    Friend WithEvents clmLabor As DataGridViewTextBoxColumn
    Friend WithEvents clmEnergy As DataGridViewTextBoxColumn
    Friend WithEvents clmFootprint As DataGridViewTextBoxColumn
    Friend WithEvents clmCapacity As DataGridViewTextBoxColumn
    Friend WithEvents btnAIHelper As Button
    Friend WithEvents Label26 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents cboBlocks As ToolStripComboBox
    Friend WithEvents ToolStripCalc As ToolStripButton
    Friend WithEvents ToolStripAIAnalytics As ToolStripButton
    Friend WithEvents ToolStripCloseNoSave As ToolStripButton
    Friend WithEvents ToolStripCloseSave As ToolStripButton
    Friend WithEvents ToolStripAISuggest As ToolStripButton
    Friend WithEvents ToolStripSwap As ToolStripDropDownButton
    Friend WithEvents SwapWithAlt2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SwapWithAlt3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SwapWithAlt4ToolStripMenuItem As ToolStripMenuItem
End Class
