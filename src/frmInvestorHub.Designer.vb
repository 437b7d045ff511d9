<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInvestorHub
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvestorHub))
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend4 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series4 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        dgvScenarios = New DataGridView()
        dgvPnL = New DataGridView()
        Column1 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        dgvSensitivity = New DataGridView()
        Column5 = New DataGridViewTextBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        Column7 = New DataGridViewTextBoxColumn()
        Column8 = New DataGridViewTextBoxColumn()
        Column9 = New DataGridViewTextBoxColumn()
        lblNPV = New Label()
        lblIRR = New Label()
        txtDiscountRate = New TextBox()
        lblRate = New Label()
        btnHelp = New Button()
        dgvCashflow = New DataGridView()
        btnRunMC = New Button()
        lblExplain = New Label()
        lblStats = New Label()
        chartMC = New DataVisualization.Charting.Chart()
        chCashComp = New DataVisualization.Charting.Chart()
        chartSensitivity = New DataVisualization.Charting.Chart()
        GroupBox1 = New GroupBox()
        GroupBox2 = New GroupBox()
        GroupBox3 = New GroupBox()
        GroupBox4 = New GroupBox()
        btnCashFlowSettings = New Button()
        txtExpFullYear = New TextBox()
        txtRevFullYear = New TextBox()
        txtExpStartPct = New TextBox()
        txtRevStartPct = New TextBox()
        Label3 = New Label()
        Label2 = New Label()
        txtFundRaising = New TextBox()
        Label1 = New Label()
        GroupBox5 = New GroupBox()
        LinkLabel1 = New LinkLabel()
        CType(dgvScenarios, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgvPnL, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgvSensitivity, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgvCashflow, ComponentModel.ISupportInitialize).BeginInit()
        CType(chartMC, ComponentModel.ISupportInitialize).BeginInit()
        CType(chCashComp, ComponentModel.ISupportInitialize).BeginInit()
        CType(chartSensitivity, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox5.SuspendLayout()
        SuspendLayout()
        ' 
        ' dgvScenarios
        ' 
        dgvScenarios.AllowUserToAddRows = False
        dgvScenarios.AllowUserToDeleteRows = False
        dgvScenarios.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvScenarios.BackgroundColor = Color.White
        dgvScenarios.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvScenarios.Location = New Point(15, 31)
        dgvScenarios.Name = "dgvScenarios"
        dgvScenarios.RowHeadersVisible = False
        dgvScenarios.RowHeadersWidth = 51
        dgvScenarios.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvScenarios.Size = New Size(1145, 142)
        dgvScenarios.TabIndex = 1
        ' 
        ' dgvPnL
        ' 
        dgvPnL.AllowUserToAddRows = False
        dgvPnL.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvPnL.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvPnL.Columns.AddRange(New DataGridViewColumn() {Column1, Column2})
        dgvPnL.Location = New Point(15, 26)
        dgvPnL.Name = "dgvPnL"
        dgvPnL.RowHeadersVisible = False
        dgvPnL.RowHeadersWidth = 51
        dgvPnL.Size = New Size(540, 162)
        dgvPnL.TabIndex = 2
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "P&L Item"
        Column1.MinimumWidth = 6
        Column1.Name = "Column1"
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Value ($)"
        Column2.MinimumWidth = 6
        Column2.Name = "Column2"
        ' 
        ' dgvSensitivity
        ' 
        dgvSensitivity.AllowUserToAddRows = False
        dgvSensitivity.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvSensitivity.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSensitivity.Columns.AddRange(New DataGridViewColumn() {Column5, Column6, Column7, Column8, Column9})
        dgvSensitivity.Location = New Point(12, 35)
        dgvSensitivity.Name = "dgvSensitivity"
        dgvSensitivity.RowHeadersVisible = False
        dgvSensitivity.RowHeadersWidth = 51
        dgvSensitivity.Size = New Size(540, 167)
        dgvSensitivity.TabIndex = 4
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Parameter"
        Column5.MinimumWidth = 6
        Column5.Name = "Column5"
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Base ROI (%)"
        Column6.MinimumWidth = 6
        Column6.Name = "Column6"
        ' 
        ' Column7
        ' 
        Column7.HeaderText = "ROI for -10%"
        Column7.MinimumWidth = 6
        Column7.Name = "Column7"
        ' 
        ' Column8
        ' 
        Column8.HeaderText = "ROI for +10%"
        Column8.MinimumWidth = 6
        Column8.Name = "Column8"
        ' 
        ' Column9
        ' 
        Column9.HeaderText = "ΔROI (Range)"
        Column9.MinimumWidth = 6
        Column9.Name = "Column9"
        ' 
        ' lblNPV
        ' 
        lblNPV.AutoSize = True
        lblNPV.Location = New Point(310, 393)
        lblNPV.Name = "lblNPV"
        lblNPV.Size = New Size(55, 20)
        lblNPV.TabIndex = 6
        lblNPV.Text = "NPV = "
        ' 
        ' lblIRR
        ' 
        lblIRR.AutoSize = True
        lblIRR.Location = New Point(310, 417)
        lblIRR.Name = "lblIRR"
        lblIRR.Size = New Size(49, 20)
        lblIRR.TabIndex = 7
        lblIRR.Text = "IRR = "
        ' 
        ' txtDiscountRate
        ' 
        txtDiscountRate.Location = New Point(192, 391)
        txtDiscountRate.Name = "txtDiscountRate"
        txtDiscountRate.Size = New Size(28, 27)
        txtDiscountRate.TabIndex = 8
        txtDiscountRate.Text = "8"
        txtDiscountRate.TextAlign = HorizontalAlignment.Right
        ' 
        ' lblRate
        ' 
        lblRate.AutoSize = True
        lblRate.Location = New Point(30, 394)
        lblRate.Name = "lblRate"
        lblRate.Size = New Size(130, 20)
        lblRate.TabIndex = 9
        lblRate.Text = "Discount Rate (%):"
        ' 
        ' btnHelp
        ' 
        btnHelp.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnHelp.Location = New Point(274, 395)
        btnHelp.Name = "btnHelp"
        btnHelp.Size = New Size(30, 35)
        btnHelp.TabIndex = 10
        btnHelp.Text = "?"
        btnHelp.UseVisualStyleBackColor = True
        ' 
        ' dgvCashflow
        ' 
        dgvCashflow.AllowUserToAddRows = False
        dgvCashflow.AllowUserToDeleteRows = False
        dgvCashflow.AllowUserToResizeRows = False
        dgvCashflow.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvCashflow.Location = New Point(23, 26)
        dgvCashflow.Name = "dgvCashflow"
        dgvCashflow.RowHeadersWidth = 51
        dgvCashflow.Size = New Size(525, 300)
        dgvCashflow.TabIndex = 11
        ' 
        ' btnRunMC
        ' 
        btnRunMC.Location = New Point(365, 174)
        btnRunMC.Name = "btnRunMC"
        btnRunMC.Size = New Size(155, 35)
        btnRunMC.TabIndex = 12
        btnRunMC.Text = "Run Simulation"
        btnRunMC.UseVisualStyleBackColor = True
        ' 
        ' lblExplain
        ' 
        lblExplain.Location = New Point(21, 33)
        lblExplain.Name = "lblExplain"
        lblExplain.Size = New Size(487, 140)
        lblExplain.TabIndex = 13
        lblExplain.Text = resources.GetString("lblExplain.Text")
        ' 
        ' lblStats
        ' 
        lblStats.AutoSize = True
        lblStats.Location = New Point(33, 584)
        lblStats.Name = "lblStats"
        lblStats.Size = New Size(336, 20)
        lblStats.TabIndex = 14
        lblStats.Text = "Average ROI: –   | P5: –   | P95: –   | P(ROI > 0 %): –"
        ' 
        ' chartMC
        ' 
        Legend2.Docking = DataVisualization.Charting.Docking.Bottom
        Legend2.Name = "Legend1"
        chartMC.Legends.Add(Legend2)
        chartMC.Location = New Point(21, 222)
        chartMC.Name = "chartMC"
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        chartMC.Series.Add(Series2)
        chartMC.Size = New Size(499, 350)
        chartMC.TabIndex = 15
        chartMC.Text = "Chart1"
        ' 
        ' chCashComp
        ' 
        ChartArea2.Name = "ChartArea1"
        chCashComp.ChartAreas.Add(ChartArea2)
        Legend3.Docking = DataVisualization.Charting.Docking.Bottom
        Legend3.Name = "Legend1"
        chCashComp.Legends.Add(Legend3)
        chCashComp.Location = New Point(23, 448)
        chCashComp.Name = "chCashComp"
        Series3.ChartArea = "ChartArea1"
        Series3.Legend = "Legend1"
        Series3.Name = "Series1"
        chCashComp.Series.Add(Series3)
        chCashComp.Size = New Size(525, 356)
        chCashComp.TabIndex = 18
        chCashComp.Text = "Chart1"
        ' 
        ' chartSensitivity
        ' 
        ChartArea3.Name = "ChartArea1"
        chartSensitivity.ChartAreas.Add(ChartArea3)
        Legend4.Docking = DataVisualization.Charting.Docking.Bottom
        Legend4.Name = "Legend1"
        chartSensitivity.Legends.Add(Legend4)
        chartSensitivity.Location = New Point(13, 226)
        chartSensitivity.Name = "chartSensitivity"
        Series4.ChartArea = "ChartArea1"
        Series4.Legend = "Legend1"
        Series4.Name = "Series1"
        chartSensitivity.Series.Add(Series4)
        chartSensitivity.Size = New Size(540, 356)
        chartSensitivity.TabIndex = 5
        chartSensitivity.Text = "Chart1"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(dgvScenarios)
        GroupBox1.Location = New Point(13, 12)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1175, 184)
        GroupBox1.TabIndex = 19
        GroupBox1.TabStop = False
        GroupBox1.Text = "Saved Scenarios (click the row to select, click the last column to compare)"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(dgvPnL)
        GroupBox2.Location = New Point(13, 208)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(580, 205)
        GroupBox2.TabIndex = 20
        GroupBox2.TabStop = False
        GroupBox2.Text = "Process Summary for Selected Scenario"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(dgvSensitivity)
        GroupBox3.Controls.Add(chartSensitivity)
        GroupBox3.Location = New Point(15, 430)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(578, 605)
        GroupBox3.TabIndex = 21
        GroupBox3.TabStop = False
        GroupBox3.Text = "Return On Investment Sensitivity "
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(btnCashFlowSettings)
        GroupBox4.Controls.Add(txtExpFullYear)
        GroupBox4.Controls.Add(txtRevFullYear)
        GroupBox4.Controls.Add(txtExpStartPct)
        GroupBox4.Controls.Add(txtRevStartPct)
        GroupBox4.Controls.Add(Label3)
        GroupBox4.Controls.Add(Label2)
        GroupBox4.Controls.Add(txtFundRaising)
        GroupBox4.Controls.Add(dgvCashflow)
        GroupBox4.Controls.Add(btnHelp)
        GroupBox4.Controls.Add(Label1)
        GroupBox4.Controls.Add(lblRate)
        GroupBox4.Controls.Add(txtDiscountRate)
        GroupBox4.Controls.Add(chCashComp)
        GroupBox4.Controls.Add(lblIRR)
        GroupBox4.Controls.Add(lblNPV)
        GroupBox4.Location = New Point(625, 208)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(563, 827)
        GroupBox4.TabIndex = 22
        GroupBox4.TabStop = False
        GroupBox4.Text = "Cash Flow"
        ' 
        ' btnCashFlowSettings
        ' 
        btnCashFlowSettings.Location = New Point(390, 437)
        btnCashFlowSettings.Name = "btnCashFlowSettings"
        btnCashFlowSettings.Size = New Size(158, 29)
        btnCashFlowSettings.TabIndex = 22
        btnCashFlowSettings.Text = "Cash Flow Settings"
        btnCashFlowSettings.UseVisualStyleBackColor = True
        btnCashFlowSettings.Visible = False
        ' 
        ' txtExpFullYear
        ' 
        txtExpFullYear.Location = New Point(485, 363)
        txtExpFullYear.Name = "txtExpFullYear"
        txtExpFullYear.Size = New Size(30, 27)
        txtExpFullYear.TabIndex = 21
        txtExpFullYear.Text = "1"
        ' 
        ' txtRevFullYear
        ' 
        txtRevFullYear.Location = New Point(485, 337)
        txtRevFullYear.Name = "txtRevFullYear"
        txtRevFullYear.Size = New Size(30, 27)
        txtRevFullYear.TabIndex = 21
        txtRevFullYear.Text = "1"
        ' 
        ' txtExpStartPct
        ' 
        txtExpStartPct.Location = New Point(145, 363)
        txtExpStartPct.Name = "txtExpStartPct"
        txtExpStartPct.Size = New Size(30, 27)
        txtExpStartPct.TabIndex = 21
        txtExpStartPct.Text = "100"
        ' 
        ' txtRevStartPct
        ' 
        txtRevStartPct.Location = New Point(145, 338)
        txtRevStartPct.Name = "txtRevStartPct"
        txtRevStartPct.Size = New Size(30, 27)
        txtRevStartPct.TabIndex = 21
        txtRevStartPct.Text = "100"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(30, 368)
        Label3.Name = "Label3"
        Label3.Size = New Size(459, 20)
        Label3.TabIndex = 20
        Label3.Text = "Start expenses at             % of max, and increase to 100%  from year "
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(30, 341)
        Label2.Name = "Label2"
        Label2.Size = New Size(455, 20)
        Label2.TabIndex = 20
        Label2.Text = "Start revenue at              % of max, and increase to 100%  from year "
        ' 
        ' txtFundRaising
        ' 
        txtFundRaising.Location = New Point(192, 417)
        txtFundRaising.Name = "txtFundRaising"
        txtFundRaising.Size = New Size(63, 27)
        txtFundRaising.TabIndex = 19
        txtFundRaising.Text = "1000"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(30, 420)
        Label1.Name = "Label1"
        Label1.Size = New Size(156, 20)
        Label1.TabIndex = 9
        Label1.Text = "Initial Investment ($K):"
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(LinkLabel1)
        GroupBox5.Controls.Add(btnRunMC)
        GroupBox5.Controls.Add(chartMC)
        GroupBox5.Controls.Add(lblExplain)
        GroupBox5.Controls.Add(lblStats)
        GroupBox5.Location = New Point(1213, 12)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(540, 1023)
        GroupBox5.TabIndex = 23
        GroupBox5.TabStop = False
        GroupBox5.Text = "Monte Carlo Simulation"
        ' 
        ' LinkLabel1
        ' 
        LinkLabel1.AutoSize = True
        LinkLabel1.Location = New Point(21, 151)
        LinkLabel1.Name = "LinkLabel1"
        LinkLabel1.Size = New Size(53, 20)
        LinkLabel1.TabIndex = 19
        LinkLabel1.TabStop = True
        LinkLabel1.Text = "more..."
        ' 
        ' frmInvestorHub
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1798, 1052)
        Controls.Add(GroupBox5)
        Controls.Add(GroupBox4)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Name = "frmInvestorHub"
        Text = "Investor Hub - Economic Strategic Decision Dashboard"
        WindowState = FormWindowState.Maximized
        CType(dgvScenarios, ComponentModel.ISupportInitialize).EndInit()
        CType(dgvPnL, ComponentModel.ISupportInitialize).EndInit()
        CType(dgvSensitivity, ComponentModel.ISupportInitialize).EndInit()
        CType(dgvCashflow, ComponentModel.ISupportInitialize).EndInit()
        CType(chartMC, ComponentModel.ISupportInitialize).EndInit()
        CType(chCashComp, ComponentModel.ISupportInitialize).EndInit()
        CType(chartSensitivity, ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents dgvScenarios As DataGridView
    Friend WithEvents dgvPnL As DataGridView
    Friend WithEvents dgvSensitivity As DataGridView
    Friend WithEvents lblNPV As Label
    Friend WithEvents lblIRR As Label
    Friend WithEvents txtDiscountRate As TextBox
    Friend WithEvents lblRate As Label
    Friend WithEvents btnHelp As Button
    Friend WithEvents dgvCashflow As DataGridView
    Friend WithEvents btnRunMC As Button
    Friend WithEvents lblExplain As Label
    Friend WithEvents lblStats As Label
    Friend WithEvents chartMC As DataVisualization.Charting.Chart
    Friend WithEvents chCashComp As DataVisualization.Charting.Chart
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents chartSensitivity As DataVisualization.Charting.Chart
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFundRaising As TextBox
    Friend WithEvents txtExpFullYear As TextBox
    Friend WithEvents txtRevFullYear As TextBox
    Friend WithEvents txtExpStartPct As TextBox
    Friend WithEvents txtRevStartPct As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCashFlowSettings As Button
End Class
