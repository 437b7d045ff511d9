<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        MenuStrip1 = New MenuStrip()
        FileToolStripMenuItem = New ToolStripMenuItem()
        NewToolStripMenuItem = New ToolStripMenuItem()
        OpenToolStripMenuItem = New ToolStripMenuItem()
        SaveToolStripMenuItem = New ToolStripMenuItem()
        SaveAsToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator1 = New ToolStripSeparator()
        ExportPLToExcelToolStripMenuItem = New ToolStripMenuItem()
        CopyBlockFlowDiagramToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator2 = New ToolStripSeparator()
        ExitToolStripMenuItem = New ToolStripMenuItem()
        AnalyzeToolStripMenuItem = New ToolStripMenuItem()
        ProfitAndLossAnalysisToolStripMenuItem = New ToolStripMenuItem()
        UnitOperationsAnalysisToolStripMenuItem = New ToolStripMenuItem()
        ThroughputSensitivityToolStripMenuItem = New ToolStripMenuItem()
        IngredientsCostAnalysisToolStripMenuItem = New ToolStripMenuItem()
        PackMaterialsCostAnalysisToolStripMenuItem = New ToolStripMenuItem()
        SalePricesCostAnalysisToolStripMenuItem = New ToolStripMenuItem()
        EquipmentComparisonToolStripMenuItem = New ToolStripMenuItem()
        InflationAnalysisToolStripMenuItem = New ToolStripMenuItem()
        SimulationToolStripMenuItem = New ToolStripMenuItem()
        HelpToolStripMenuItem = New ToolStripMenuItem()
        WhatIsTEAToolStripMenuItem = New ToolStripMenuItem()
        WhatIsProfitAndLossStatementToolStripMenuItem = New ToolStripMenuItem()
        WhatIsBFDToolStripMenuItem = New ToolStripMenuItem()
        LearnByRunningACaseStudyToolStripMenuItem = New ToolStripMenuItem()
        AboutTEANevigatorToolStripMenuItem = New ToolStripMenuItem()
        ToolStrip1 = New ToolStrip()
        ToolStripNew = New ToolStripButton()
        ToolStripOpen = New ToolStripButton()
        ToolStripSave = New ToolStripButton()
        ToolStripSaveAs = New ToolStripButton()
        ToolStripSaveScenario = New ToolStripButton()
        ToolStripSeparator3 = New ToolStripSeparator()
        ToolStripUp = New ToolStripButton()
        ToolStripDown = New ToolStripButton()
        ToolStripDelete = New ToolStripButton()
        ToolStripBFDDesigner = New ToolStripButton()
        ToolStripProcess = New ToolStripButton()
        ToolStripDetails = New ToolStripButton()
        ToolStripSeparator5 = New ToolStripSeparator()
        ToolStripAnlzPL = New ToolStripButton()
        ToolStripUnits = New ToolStripButton()
        ToolStripThroughput = New ToolStripButton()
        ToolStripAnalyzeIngredients = New ToolStripButton()
        ToolStripAnlzPack = New ToolStripButton()
        ToolStripPrice = New ToolStripButton()
        ToolStriplblStatus = New ToolStripLabel()
        ToolStripInflation = New ToolStripButton()
        ToolStripEquipment = New ToolStripButton()
        ToolStripIE = New ToolStripButton()
        ToolStripINV = New ToolStripButton()
        pnlFinance = New Panel()
        dgvFinance = New DataGridView()
        ColDescription = New DataGridViewTextBoxColumn()
        ColumnAmount = New DataGridViewTextBoxColumn()
        ListBox1 = New ListBox()
        lblPnLTitle = New Label()
        lblFinance = New Label()
        pnlProperties = New Panel()
        propGrid = New PropertyGrid()
        lblPropertiesDescription = New Label()
        lblPropsTitle = New Label()
        lblProps = New Label()
        pnlBFDiagram = New Panel()
        pnlDiagramCanvas = New Panel()
        pnlDiagramHeader = New Panel()
        Panel2 = New Panel()
        Label1 = New Label()
        showVolume = New NumericUpDown()
        lblVolume = New Label()
        Panel1 = New Panel()
        lblProductName = New Label()
        showProcessName = New TextBox()
        showProductName = New TextBox()
        lblProcessName = New Label()
        lblDiagram = New Label()
        pnlUnitOperations = New Panel()
        lblUO = New Label()
        MenuStrip1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        pnlFinance.SuspendLayout()
        CType(dgvFinance, ComponentModel.ISupportInitialize).BeginInit()
        pnlProperties.SuspendLayout()
        pnlBFDiagram.SuspendLayout()
        pnlDiagramHeader.SuspendLayout()
        Panel2.SuspendLayout()
        CType(showVolume, ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        pnlUnitOperations.SuspendLayout()
        SuspendLayout()
        ' 
        ' MenuStrip1
        ' 
        MenuStrip1.ImageScalingSize = New Size(20, 20)
        MenuStrip1.Items.AddRange(New ToolStripItem() {FileToolStripMenuItem, AnalyzeToolStripMenuItem, HelpToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Padding = New Padding(6, 3, 0, 3)
        MenuStrip1.Size = New Size(1526, GridStep)
        MenuStrip1.TabIndex = 0
        MenuStrip1.Text = "MenuStrip1"
        ' 
        ' FileToolStripMenuItem
        ' 
        FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {NewToolStripMenuItem, OpenToolStripMenuItem, SaveToolStripMenuItem, SaveAsToolStripMenuItem, ToolStripSeparator1, ExportPLToExcelToolStripMenuItem, CopyBlockFlowDiagramToolStripMenuItem, ToolStripSeparator2, ExitToolStripMenuItem})
        FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        FileToolStripMenuItem.Size = New Size(46, 24)
        FileToolStripMenuItem.Text = "File"
        ' 
        ' NewToolStripMenuItem
        ' 
        NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        NewToolStripMenuItem.Size = New Size(309, 26)
        NewToolStripMenuItem.Text = "New"
        ' 
        ' OpenToolStripMenuItem
        ' 
        OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        OpenToolStripMenuItem.Size = New Size(309, 26)
        OpenToolStripMenuItem.Text = "Open"
        ' 
        ' SaveToolStripMenuItem
        ' 
        SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        SaveToolStripMenuItem.Size = New Size(309, 26)
        SaveToolStripMenuItem.Text = "Save"
        ' 
        ' SaveAsToolStripMenuItem
        ' 
        SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        SaveAsToolStripMenuItem.Size = New Size(309, 26)
        SaveAsToolStripMenuItem.Text = "Save As"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(306, 6)
        ' 
        ' ExportPLToExcelToolStripMenuItem
        ' 
        ExportPLToExcelToolStripMenuItem.Name = "ExportPLToExcelToolStripMenuItem"
        ExportPLToExcelToolStripMenuItem.Size = New Size(309, 26)
        ExportPLToExcelToolStripMenuItem.Text = "Export PL to Excel"
        ' 
        ' CopyBlockFlowDiagramToolStripMenuItem
        ' 
        CopyBlockFlowDiagramToolStripMenuItem.Name = "CopyBlockFlowDiagramToolStripMenuItem"
        CopyBlockFlowDiagramToolStripMenuItem.Size = New Size(309, 26)
        CopyBlockFlowDiagramToolStripMenuItem.Text = "Export PL and BFD to PowerPoint"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(306, 6)
        ' 
        ' ExitToolStripMenuItem
        ' 
        ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        ExitToolStripMenuItem.Size = New Size(309, 26)
        ExitToolStripMenuItem.Text = "Exit"
        ' 
        ' AnalyzeToolStripMenuItem
        ' 
        AnalyzeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ProfitAndLossAnalysisToolStripMenuItem, UnitOperationsAnalysisToolStripMenuItem, ThroughputSensitivityToolStripMenuItem, IngredientsCostAnalysisToolStripMenuItem, PackMaterialsCostAnalysisToolStripMenuItem, SalePricesCostAnalysisToolStripMenuItem, EquipmentComparisonToolStripMenuItem, InflationAnalysisToolStripMenuItem, SimulationToolStripMenuItem})
        AnalyzeToolStripMenuItem.Name = "AnalyzeToolStripMenuItem"
        AnalyzeToolStripMenuItem.Size = New Size(75, 24)
        AnalyzeToolStripMenuItem.Text = "Analyze"
        ' 
        ' ProfitAndLossAnalysisToolStripMenuItem
        ' 
        ProfitAndLossAnalysisToolStripMenuItem.Name = "ProfitAndLossAnalysisToolStripMenuItem"
        ProfitAndLossAnalysisToolStripMenuItem.Size = New Size(276, 26)
        ProfitAndLossAnalysisToolStripMenuItem.Text = "Profit and Loss Analysis"
        ' 
        ' UnitOperationsAnalysisToolStripMenuItem
        ' 
        UnitOperationsAnalysisToolStripMenuItem.Name = "UnitOperationsAnalysisToolStripMenuItem"
        UnitOperationsAnalysisToolStripMenuItem.Size = New Size(276, 26)
        UnitOperationsAnalysisToolStripMenuItem.Text = "Unit Operations Analysis"
        ' 
        ' ThroughputSensitivityToolStripMenuItem
        ' 
        ThroughputSensitivityToolStripMenuItem.Name = "ThroughputSensitivityToolStripMenuItem"
        ThroughputSensitivityToolStripMenuItem.Size = New Size(276, 26)
        ThroughputSensitivityToolStripMenuItem.Text = "Throughput Sensitivity"
        ' 
        ' IngredientsCostAnalysisToolStripMenuItem
        ' 
        IngredientsCostAnalysisToolStripMenuItem.Name = "IngredientsCostAnalysisToolStripMenuItem"
        IngredientsCostAnalysisToolStripMenuItem.Size = New Size(276, 26)
        IngredientsCostAnalysisToolStripMenuItem.Text = "Ingredients Cost Analysis"
        ' 
        ' PackMaterialsCostAnalysisToolStripMenuItem
        ' 
        PackMaterialsCostAnalysisToolStripMenuItem.Name = "PackMaterialsCostAnalysisToolStripMenuItem"
        PackMaterialsCostAnalysisToolStripMenuItem.Size = New Size(276, 26)
        PackMaterialsCostAnalysisToolStripMenuItem.Text = "Pack materials Cost Analysis"
        ' 
        ' SalePricesCostAnalysisToolStripMenuItem
        ' 
        SalePricesCostAnalysisToolStripMenuItem.Name = "SalePricesCostAnalysisToolStripMenuItem"
        SalePricesCostAnalysisToolStripMenuItem.Size = New Size(276, 26)
        SalePricesCostAnalysisToolStripMenuItem.Text = "Sale Prices Cost Analysis"
        ' 
        ' EquipmentComparisonToolStripMenuItem
        ' 
        EquipmentComparisonToolStripMenuItem.Name = "EquipmentComparisonToolStripMenuItem"
        EquipmentComparisonToolStripMenuItem.Size = New Size(276, 26)
        EquipmentComparisonToolStripMenuItem.Text = "Equipment Comparison"
        ' 
        ' InflationAnalysisToolStripMenuItem
        ' 
        InflationAnalysisToolStripMenuItem.Name = "InflationAnalysisToolStripMenuItem"
        InflationAnalysisToolStripMenuItem.Size = New Size(276, 26)
        InflationAnalysisToolStripMenuItem.Text = "Inflation Analysis"
        ' 
        ' SimulationToolStripMenuItem
        ' 
        SimulationToolStripMenuItem.Name = "SimulationToolStripMenuItem"
        SimulationToolStripMenuItem.Size = New Size(276, 26)
        SimulationToolStripMenuItem.Text = "Simulation"
        ' 
        ' HelpToolStripMenuItem
        ' 
        HelpToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {WhatIsTEAToolStripMenuItem, WhatIsProfitAndLossStatementToolStripMenuItem, WhatIsBFDToolStripMenuItem, LearnByRunningACaseStudyToolStripMenuItem, AboutTEANevigatorToolStripMenuItem})
        HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        HelpToolStripMenuItem.Size = New Size(55, 24)
        HelpToolStripMenuItem.Text = "Help"
        ' 
        ' WhatIsTEAToolStripMenuItem
        ' 
        WhatIsTEAToolStripMenuItem.Name = "WhatIsTEAToolStripMenuItem"
        WhatIsTEAToolStripMenuItem.Size = New Size(314, 26)
        WhatIsTEAToolStripMenuItem.Text = "What is TEA"
        ' 
        ' WhatIsProfitAndLossStatementToolStripMenuItem
        ' 
        WhatIsProfitAndLossStatementToolStripMenuItem.Name = "WhatIsProfitAndLossStatementToolStripMenuItem"
        WhatIsProfitAndLossStatementToolStripMenuItem.Size = New Size(314, 26)
        WhatIsProfitAndLossStatementToolStripMenuItem.Text = "What is Profit and Loss Statement"
        ' 
        ' WhatIsBFDToolStripMenuItem
        ' 
        WhatIsBFDToolStripMenuItem.Name = "WhatIsBFDToolStripMenuItem"
        WhatIsBFDToolStripMenuItem.Size = New Size(314, 26)
        WhatIsBFDToolStripMenuItem.Text = "What is BFD"
        ' 
        ' LearnByRunningACaseStudyToolStripMenuItem
        ' 
        LearnByRunningACaseStudyToolStripMenuItem.Name = "LearnByRunningACaseStudyToolStripMenuItem"
        LearnByRunningACaseStudyToolStripMenuItem.Size = New Size(314, 26)
        LearnByRunningACaseStudyToolStripMenuItem.Text = "Learn by running a case study"
        ' 
        ' AboutTEANevigatorToolStripMenuItem
        ' 
        AboutTEANevigatorToolStripMenuItem.Name = "AboutTEANevigatorToolStripMenuItem"
        AboutTEANevigatorToolStripMenuItem.Size = New Size(314, 26)
        AboutTEANevigatorToolStripMenuItem.Text = "About TEA Navigator"
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.AutoSize = False
        ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        ToolStrip1.ImageScalingSize = New Size(40, 40)
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripNew, ToolStripOpen, ToolStripSave, ToolStripSaveAs, ToolStripSaveScenario, ToolStripSeparator3, ToolStripUp, ToolStripDown, ToolStripDelete, ToolStripBFDDesigner, ToolStripProcess, ToolStripDetails, ToolStripSeparator5, ToolStripAnlzPL, ToolStripUnits, ToolStripThroughput, ToolStripAnalyzeIngredients, ToolStripAnlzPack, ToolStripPrice, ToolStriplblStatus, ToolStripInflation, ToolStripEquipment, ToolStripIE, ToolStripINV})
        ToolStrip1.Location = New Point(0, GridStep)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.RenderMode = ToolStripRenderMode.System
        ToolStrip1.Size = New Size(1526, 91)
        ToolStrip1.TabIndex = 1
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' ToolStripNew
        ' 
        ToolStripNew.Image = My.Resources._New
        ToolStripNew.ImageTransparentColor = Color.Magenta
        ToolStripNew.Name = "ToolStripNew"
        ToolStripNew.Size = New Size(44, 88)
        ToolStripNew.Text = "New"
        ToolStripNew.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripNew.ToolTipText = "New BFD"
        ' 
        ' ToolStripOpen
        ' 
        ToolStripOpen.Image = My.Resources.Open
        ToolStripOpen.ImageTransparentColor = Color.Magenta
        ToolStripOpen.Name = "ToolStripOpen"
        ToolStripOpen.Size = New Size(49, 88)
        ToolStripOpen.Text = "Open"
        ToolStripOpen.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripOpen.ToolTipText = "Open existing file"
        ' 
        ' ToolStripSave
        ' 
        ToolStripSave.Image = My.Resources.Save
        ToolStripSave.ImageTransparentColor = Color.Magenta
        ToolStripSave.Name = "ToolStripSave"
        ToolStripSave.Size = New Size(44, 88)
        ToolStripSave.Text = "Save"
        ToolStripSave.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripSave.ToolTipText = "Save to a file"
        ' 
        ' ToolStripSaveAs
        ' 
        ToolStripSaveAs.Image = My.Resources.SaveAs
        ToolStripSaveAs.ImageTransparentColor = Color.Magenta
        ToolStripSaveAs.Name = "ToolStripSaveAs"
        ToolStripSaveAs.Size = New Size(64, 88)
        ToolStripSaveAs.Text = "Save As"
        ToolStripSaveAs.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripSaveAs.ToolTipText = "Save as new file"
        ' 
        ' ToolStripSaveScenario
        ' 
        ToolStripSaveScenario.Enabled = False
        ToolStripSaveScenario.Image = My.Resources.Scenarios
        ToolStripSaveScenario.ImageTransparentColor = Color.Magenta
        ToolStripSaveScenario.Name = "ToolStripSaveScenario"
        ToolStripSaveScenario.Size = New Size(105, 88)
        ToolStripSaveScenario.Text = "Save Scenario"
        ToolStripSaveScenario.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripSaveScenario.ToolTipText = "Save current scenario for economical modeling "
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 91)
        ' 
        ' ToolStripUp
        ' 
        ToolStripUp.Image = My.Resources.Up
        ToolStripUp.ImageTransparentColor = Color.Magenta
        ToolStripUp.Name = "ToolStripUp"
        ToolStripUp.Size = New Size(44, 88)
        ToolStripUp.Text = "Up"
        ToolStripUp.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripUp.ToolTipText = "Move Block Up"
        ' 
        ' ToolStripDown
        ' 
        ToolStripDown.Image = My.Resources.Down
        ToolStripDown.ImageTransparentColor = Color.Magenta
        ToolStripDown.Name = "ToolStripDown"
        ToolStripDown.Size = New Size(52, 88)
        ToolStripDown.Text = "Down"
        ToolStripDown.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripDown.ToolTipText = "Move Block Down"
        ' 
        ' ToolStripDelete
        ' 
        ToolStripDelete.Image = My.Resources.Delete
        ToolStripDelete.ImageTransparentColor = Color.Magenta
        ToolStripDelete.Name = "ToolStripDelete"
        ToolStripDelete.Size = New Size(57, 88)
        ToolStripDelete.Text = "Delete"
        ToolStripDelete.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripDelete.ToolTipText = "Remove selected block"
        ' 
        ' ToolStripBFDDesigner
        ' 
        ToolStripBFDDesigner.Image = My.Resources.Designer
        ToolStripBFDDesigner.ImageTransparentColor = Color.Magenta
        ToolStripBFDDesigner.Name = "ToolStripBFDDesigner"
        ToolStripBFDDesigner.Size = New Size(72, 88)
        ToolStripBFDDesigner.Text = "Designer"
        ToolStripBFDDesigner.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripBFDDesigner.ToolTipText = "Block Flow Diagram Designer"
        ' 
        ' ToolStripProcess
        ' 
        ToolStripProcess.Image = My.Resources.ProcessSettings
        ToolStripProcess.ImageTransparentColor = Color.Magenta
        ToolStripProcess.Name = "ToolStripProcess"
        ToolStripProcess.Size = New Size(62, 88)
        ToolStripProcess.Text = "Process"
        ToolStripProcess.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripProcess.ToolTipText = "Enter the properties for the entire process"
        ' 
        ' ToolStripDetails
        ' 
        ToolStripDetails.Image = My.Resources.DetailsSH
        ToolStripDetails.ImageTransparentColor = Color.Magenta
        ToolStripDetails.Name = "ToolStripDetails"
        ToolStripDetails.Size = New Size(59, 88)
        ToolStripDetails.Text = "Details"
        ToolStripDetails.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripDetails.ToolTipText = "Show or hide P&L details"
        ' 
        ' ToolStripSeparator5
        ' 
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(6, 91)
        ' 
        ' ToolStripAnlzPL
        ' 
        ToolStripAnlzPL.Image = My.Resources.AnalyzePnL
        ToolStripAnlzPL.ImageTransparentColor = Color.Magenta
        ToolStripAnlzPL.Name = "ToolStripAnlzPL"
        ToolStripAnlzPL.Size = New Size(84, 88)
        ToolStripAnlzPL.Text = "Analyze PL"
        ToolStripAnlzPL.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripAnlzPL.ToolTipText = "Profit and Losss analysis"
        ' 
        ' ToolStripUnits
        ' 
        ToolStripUnits.Image = My.Resources.AnalyzeBlocks
        ToolStripUnits.ImageTransparentColor = Color.Magenta
        ToolStripUnits.Name = "ToolStripUnits"
        ToolStripUnits.Size = New Size(46, 88)
        ToolStripUnits.Text = "Units"
        ToolStripUnits.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripUnits.ToolTipText = "Analysis by unit operation"
        ' 
        ' ToolStripThroughput
        ' 
        ToolStripThroughput.Image = My.Resources.AnalyzeThroughput
        ToolStripThroughput.ImageTransparentColor = Color.Magenta
        ToolStripThroughput.Margin = New Padding(0)
        ToolStripThroughput.Name = "ToolStripThroughput"
        ToolStripThroughput.Size = New Size(90, 91)
        ToolStripThroughput.Text = "Throughput"
        ToolStripThroughput.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripThroughput.ToolTipText = "Cost and Profit sensitivity to throughput"
        ' 
        ' ToolStripAnalyzeIngredients
        ' 
        ToolStripAnalyzeIngredients.Image = My.Resources.AnalyzeIng
        ToolStripAnalyzeIngredients.ImageTransparentColor = Color.Magenta
        ToolStripAnalyzeIngredients.Name = "ToolStripAnalyzeIngredients"
        ToolStripAnalyzeIngredients.Size = New Size(87, 88)
        ToolStripAnalyzeIngredients.Text = IngredientsOperation
        ToolStripAnalyzeIngredients.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripAnalyzeIngredients.ToolTipText = "Ingredients cost analysis"
        ' 
        ' ToolStripAnlzPack
        ' 
        ToolStripAnlzPack.Image = My.Resources.AnalyzePack
        ToolStripAnlzPack.ImageTransparentColor = Color.Magenta
        ToolStripAnlzPack.Name = "ToolStripAnlzPack"
        ToolStripAnlzPack.Size = New Size(80, 88)
        ToolStripAnlzPack.Text = "Packaging"
        ToolStripAnlzPack.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripAnlzPack.ToolTipText = "Packaging materials cost sensitivity"
        ' 
        ' ToolStripPrice
        ' 
        ToolStripPrice.Image = My.Resources.AnalyzePrice
        ToolStripPrice.ImageTransparentColor = Color.Magenta
        ToolStripPrice.Name = "ToolStripPrice"
        ToolStripPrice.Size = New Size(45, 88)
        ToolStripPrice.Text = "Price"
        ToolStripPrice.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripPrice.ToolTipText = "Prodcut sale price analysis"
        ' 
        ' ToolStriplblStatus
        ' 
        ToolStriplblStatus.Alignment = ToolStripItemAlignment.Right
        ToolStriplblStatus.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStriplblStatus.Name = "ToolStriplblStatus"
        ToolStriplblStatus.Size = New Size(50, 88)
        ToolStriplblStatus.Text = "Ready"
        ' 
        ' ToolStripInflation
        ' 
        ToolStripInflation.Image = My.Resources.Inflation
        ToolStripInflation.ImageTransparentColor = Color.Magenta
        ToolStripInflation.Name = "ToolStripInflation"
        ToolStripInflation.Size = New Size(68, 88)
        ToolStripInflation.Text = "Inflation"
        ToolStripInflation.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripEquipment
        ' 
        ToolStripEquipment.Image = My.Resources.AnalyzeEquipment
        ToolStripEquipment.ImageTransparentColor = Color.Magenta
        ToolStripEquipment.Name = "ToolStripEquipment"
        ToolStripEquipment.Size = New Size(85, 88)
        ToolStripEquipment.Text = "Equipment"
        ToolStripEquipment.TextImageRelation = TextImageRelation.ImageAboveText
        ToolStripEquipment.ToolTipText = "Equipment slternative comparison"
        ' 
        ' ToolStripIE
        ' 
        ToolStripIE.Image = My.Resources.Simulation
        ToolStripIE.ImageTransparentColor = Color.Magenta
        ToolStripIE.Name = "ToolStripIE"
        ToolStripIE.Size = New Size(102, 88)
        ToolStripIE.Text = "IE Dashboard"
        ToolStripIE.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripINV
        ' 
        ToolStripINV.Image = My.Resources.EconomicModel
        ToolStripINV.ImageTransparentColor = Color.Magenta
        ToolStripINV.Name = "ToolStripINV"
        ToolStripINV.Size = New Size(97, 88)
        ToolStripINV.Text = "Investor Hub"
        ToolStripINV.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' pnlFinance
        ' 
        pnlFinance.AutoScroll = True
        pnlFinance.BackColor = Color.WhiteSmoke
        pnlFinance.Controls.Add(dgvFinance)
        pnlFinance.Controls.Add(ListBox1)
        pnlFinance.Controls.Add(lblPnLTitle)
        pnlFinance.Controls.Add(lblFinance)
        pnlFinance.Dock = DockStyle.Right
        pnlFinance.Location = New Point(1213, 121)
        pnlFinance.Margin = New Padding(3, 4, 3, 4)
        pnlFinance.Name = "pnlFinance"
        pnlFinance.Padding = New Padding(5)
        pnlFinance.Size = New Size(313, 787)
        pnlFinance.TabIndex = 2
        ' 
        ' dgvFinance
        ' 
        dgvFinance.AllowUserToAddRows = False
        dgvFinance.AllowUserToDeleteRows = False
        dgvFinance.AllowUserToResizeRows = False
        dgvFinance.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvFinance.ColumnHeadersVisible = False
        dgvFinance.Columns.AddRange(New DataGridViewColumn() {ColDescription, ColumnAmount})
        dgvFinance.Dock = DockStyle.Fill
        dgvFinance.Location = New Point(5, 107)
        dgvFinance.Margin = New Padding(3, 4, 3, 4)
        dgvFinance.Name = "dgvFinance"
        dgvFinance.ReadOnly = True
        dgvFinance.RowHeadersVisible = False
        dgvFinance.RowHeadersWidth = 51
        dgvFinance.RowTemplate.Height = 24
        dgvFinance.Size = New Size(303, 571)
        dgvFinance.TabIndex = 5
        ' 
        ' ColDescription
        ' 
        ColDescription.HeaderText = "P&L Item"
        ColDescription.MinimumWidth = 6
        ColDescription.Name = "ColDescription"
        ColDescription.ReadOnly = True
        ColDescription.Width = 280
        ' 
        ' ColumnAmount
        ' 
        ColumnAmount.HeaderText = "Amount ($)"
        ColumnAmount.MinimumWidth = 6
        ColumnAmount.Name = "ColumnAmount"
        ColumnAmount.ReadOnly = True
        ColumnAmount.Width = 240
        ' 
        ' ListBox1
        ' 
        ListBox1.Dock = DockStyle.Bottom
        ListBox1.FormattingEnabled = True
        ListBox1.Location = New Point(5, 678)
        ListBox1.Margin = New Padding(3, 4, 3, 4)
        ListBox1.Name = "ListBox1"
        ListBox1.Size = New Size(303, 104)
        ListBox1.TabIndex = 4
        ' 
        ' lblPnLTitle
        ' 
        lblPnLTitle.Dock = DockStyle.Top
        lblPnLTitle.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblPnLTitle.Location = New Point(5, 56)
        lblPnLTitle.Name = "lblPnLTitle"
        lblPnLTitle.Size = New Size(303, 51)
        lblPnLTitle.TabIndex = 3
        lblPnLTitle.Text = "Profit and Loss Statement"
        lblPnLTitle.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblFinance
        ' 
        lblFinance.Dock = DockStyle.Top
        lblFinance.Font = New Font("Segoe UI", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblFinance.Location = New Point(5, 5)
        lblFinance.Name = "lblFinance"
        lblFinance.Size = New Size(303, 51)
        lblFinance.TabIndex = 2
        lblFinance.Text = "Finance"
        lblFinance.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' pnlProperties
        ' 
        pnlProperties.AutoScroll = True
        pnlProperties.BackColor = Color.WhiteSmoke
        pnlProperties.Controls.Add(propGrid)
        pnlProperties.Controls.Add(lblPropertiesDescription)
        pnlProperties.Controls.Add(lblPropsTitle)
        pnlProperties.Controls.Add(lblProps)
        pnlProperties.Dock = DockStyle.Right
        pnlProperties.Location = New Point(1013, 121)
        pnlProperties.Margin = New Padding(3, 4, 3, 4)
        pnlProperties.Name = "pnlProperties"
        pnlProperties.Padding = New Padding(5)
        pnlProperties.Size = New Size(200, 787)
        pnlProperties.TabIndex = 1
        ' 
        ' propGrid
        ' 
        propGrid.Dock = DockStyle.Fill
        propGrid.HelpVisible = False
        propGrid.Location = New Point(5, 96)
        propGrid.Margin = New Padding(3, 4, 3, 4)
        propGrid.Name = "propGrid"
        propGrid.Size = New Size(190, 581)
        propGrid.TabIndex = 4
        propGrid.ToolbarVisible = False
        ' 
        ' lblPropertiesDescription
        ' 
        lblPropertiesDescription.BorderStyle = BorderStyle.Fixed3D
        lblPropertiesDescription.Dock = DockStyle.Bottom
        lblPropertiesDescription.Location = New Point(5, 677)
        lblPropertiesDescription.Name = "lblPropertiesDescription"
        lblPropertiesDescription.Size = New Size(190, 105)
        lblPropertiesDescription.TabIndex = 3
        lblPropertiesDescription.Text = "Label1"
        ' 
        ' lblPropsTitle
        ' 
        lblPropsTitle.AutoSize = True
        lblPropsTitle.Dock = DockStyle.Top
        lblPropsTitle.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblPropsTitle.Location = New Point(5, 56)
        lblPropsTitle.Name = "lblPropsTitle"
        lblPropsTitle.Size = New Size(340, 40)
        lblPropsTitle.TabIndex = 2
        lblPropsTitle.Text = "These are the properties of the unit operations." & vbCrLf & "Fill only the relevant Information."
        lblPropsTitle.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblProps
        ' 
        lblProps.Dock = DockStyle.Top
        lblProps.Font = New Font("Segoe UI", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblProps.Location = New Point(5, 5)
        lblProps.Name = "lblProps"
        lblProps.Size = New Size(190, 51)
        lblProps.TabIndex = 1
        lblProps.Text = "Properties"
        lblProps.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' pnlBFDiagram
        ' 
        pnlBFDiagram.AutoScroll = True
        pnlBFDiagram.BackColor = Color.WhiteSmoke
        pnlBFDiagram.Controls.Add(pnlDiagramCanvas)
        pnlBFDiagram.Controls.Add(pnlDiagramHeader)
        pnlBFDiagram.Controls.Add(lblDiagram)
        pnlBFDiagram.Dock = DockStyle.Right
        pnlBFDiagram.Location = New Point(314, 121)
        pnlBFDiagram.Margin = New Padding(3, 4, 3, 4)
        pnlBFDiagram.Name = "pnlBFDiagram"
        pnlBFDiagram.Size = New Size(699, 787)
        pnlBFDiagram.TabIndex = 1
        ' 
        ' pnlDiagramCanvas
        ' 
        pnlDiagramCanvas.BorderStyle = BorderStyle.Fixed3D
        pnlDiagramCanvas.Dock = DockStyle.Top
        pnlDiagramCanvas.Location = New Point(0, 151)
        pnlDiagramCanvas.Margin = New Padding(3, 4, 3, 4)
        pnlDiagramCanvas.Name = "pnlDiagramCanvas"
        pnlDiagramCanvas.Padding = New Padding(5)
        pnlDiagramCanvas.Size = New Size(699, 636)
        pnlDiagramCanvas.TabIndex = 3
        ' 
        ' pnlDiagramHeader
        ' 
        pnlDiagramHeader.BackColor = Color.White
        pnlDiagramHeader.Controls.Add(Panel2)
        pnlDiagramHeader.Controls.Add(Panel1)
        pnlDiagramHeader.Dock = DockStyle.Top
        pnlDiagramHeader.Location = New Point(0, 51)
        pnlDiagramHeader.Margin = New Padding(3, 4, 3, 4)
        pnlDiagramHeader.Name = "pnlDiagramHeader"
        pnlDiagramHeader.Padding = New Padding(10, 12, 10, 12)
        pnlDiagramHeader.Size = New Size(699, TopMargin)
        pnlDiagramHeader.TabIndex = 2
        ' 
        ' Panel2
        ' 
        Panel2.Controls.Add(Label1)
        Panel2.Controls.Add(showVolume)
        Panel2.Controls.Add(lblVolume)
        Panel2.Dock = DockStyle.Right
        Panel2.Location = New Point(376, 12)
        Panel2.Margin = New Padding(3, 4, 3, 4)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(313, 76)
        Panel2.TabIndex = 8
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(182, 40)
        Label1.Name = "Label1"
        Label1.Size = New Size(31, 20)
        Label1.TabIndex = 6
        Label1.Text = "ton"
        ' 
        ' showVolume
        ' 
        showVolume.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        showVolume.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        showVolume.Location = New Point(118, 39)
        showVolume.Margin = New Padding(3, 4, 3, 4)
        showVolume.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        showVolume.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        showVolume.Name = "showVolume"
        showVolume.Size = New Size(58, 24)
        showVolume.TabIndex = 3
        showVolume.ThousandsSeparator = True
        showVolume.Value = New Decimal(New Integer() {TopMargin, 0, 0, 0})
        ' 
        ' lblVolume
        ' 
        lblVolume.AutoSize = True
        lblVolume.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblVolume.Location = New Point(72, 11)
        lblVolume.Name = "lblVolume"
        lblVolume.Size = New Size(188, 20)
        lblVolume.TabIndex = 6
        lblVolume.Text = "Annual Production Volume:"
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(lblProductName)
        Panel1.Controls.Add(showProcessName)
        Panel1.Controls.Add(showProductName)
        Panel1.Controls.Add(lblProcessName)
        Panel1.Dock = DockStyle.Left
        Panel1.Location = New Point(10, 12)
        Panel1.Margin = New Padding(3, 4, 3, 4)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(347, 76)
        Panel1.TabIndex = 7
        ' 
        ' lblProductName
        ' 
        lblProductName.AutoSize = True
        lblProductName.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblProductName.Location = New Point(26, 48)
        lblProductName.Name = "lblProductName"
        lblProductName.Size = New Size(107, 20)
        lblProductName.TabIndex = 6
        lblProductName.Text = "Product Name:"
        ' 
        ' showProcessName
        ' 
        showProcessName.Enabled = False
        showProcessName.Location = New Point(143, 8)
        showProcessName.Margin = New Padding(3, 4, 3, 4)
        showProcessName.Name = "showProcessName"
        showProcessName.Size = New Size(178, 27)
        showProcessName.TabIndex = 5
        ' 
        ' showProductName
        ' 
        showProductName.Enabled = False
        showProductName.Location = New Point(143, 48)
        showProductName.Margin = New Padding(3, 4, 3, 4)
        showProductName.Name = "showProductName"
        showProductName.Size = New Size(178, 27)
        showProductName.TabIndex = 4
        ' 
        ' lblProcessName
        ' 
        lblProcessName.AutoSize = True
        lblProcessName.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblProcessName.Location = New Point(26, 8)
        lblProcessName.Name = "lblProcessName"
        lblProcessName.Size = New Size(105, 20)
        lblProcessName.TabIndex = 0
        lblProcessName.Text = "Process Name:"
        ' 
        ' lblDiagram
        ' 
        lblDiagram.Dock = DockStyle.Top
        lblDiagram.Font = New Font("Segoe UI", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblDiagram.Location = New Point(0, 0)
        lblDiagram.Name = "lblDiagram"
        lblDiagram.Size = New Size(699, 51)
        lblDiagram.TabIndex = 1
        lblDiagram.Text = "Block Flow Diagram"
        lblDiagram.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' pnlUnitOperations
        ' 
        pnlUnitOperations.AutoScroll = True
        pnlUnitOperations.BackColor = Color.WhiteSmoke
        pnlUnitOperations.Controls.Add(lblUO)
        pnlUnitOperations.Dock = DockStyle.Right
        pnlUnitOperations.Location = New Point(114, 121)
        pnlUnitOperations.Margin = New Padding(3, 4, 3, 4)
        pnlUnitOperations.Name = "pnlUnitOperations"
        pnlUnitOperations.Padding = New Padding(5)
        pnlUnitOperations.Size = New Size(200, 787)
        pnlUnitOperations.TabIndex = 4
        ' 
        ' lblUO
        ' 
        lblUO.Dock = DockStyle.Top
        lblUO.Font = New Font("Segoe UI", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblUO.Location = New Point(5, 5)
        lblUO.Name = "lblUO"
        lblUO.Size = New Size(190, 51)
        lblUO.TabIndex = 2
        lblUO.Text = "Unit Operations"
        lblUO.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1526, 908)
        Controls.Add(pnlUnitOperations)
        Controls.Add(pnlBFDiagram)
        Controls.Add(pnlProperties)
        Controls.Add(pnlFinance)
        Controls.Add(ToolStrip1)
        Controls.Add(MenuStrip1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MainMenuStrip = MenuStrip1
        Margin = New Padding(3, 4, 3, 4)
        Name = "Form1"
        Text = "Form1"
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        pnlFinance.ResumeLayout(False)
        CType(dgvFinance, ComponentModel.ISupportInitialize).EndInit()
        pnlProperties.ResumeLayout(False)
        pnlProperties.PerformLayout()
        pnlBFDiagram.ResumeLayout(False)
        pnlDiagramHeader.ResumeLayout(False)
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        CType(showVolume, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        pnlUnitOperations.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ToolStripNew As ToolStripButton
    Friend WithEvents ToolStripBFDDesigner As ToolStripButton
    Friend WithEvents ToolStripUnits As ToolStripButton
    Friend WithEvents ToolStripThroughput As ToolStripButton
    Friend WithEvents ToolStripAnalyzeIngredients As ToolStripButton
    Friend WithEvents ToolStripAnlzPack As ToolStripButton
    Friend WithEvents ToolStripPrice As ToolStripButton
    Friend WithEvents ToolStripInflation As ToolStripButton
    Friend WithEvents ToolStripEquipment As ToolStripButton
    Friend WithEvents ToolStripIE As ToolStripButton
    Friend WithEvents ToolStripINV As ToolStripButton
    Friend WithEvents InflationAnalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SimulationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pnlFinance As Panel
    Friend WithEvents pnlProperties As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lblFinance As Label
    Friend WithEvents lblProps As Label
    Friend WithEvents lblPropsTitle As Label
    Friend WithEvents lblDiagram As Label
    Friend WithEvents lblUO As Label
    Friend WithEvents lblVolume As Label
    Friend WithEvents lblProcessName As Label
    Friend WithEvents lblProductName As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents ColDescription As DataGridViewTextBoxColumn
    Friend WithEvents ColumnAmount As DataGridViewTextBoxColumn
End Class
