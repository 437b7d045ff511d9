<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAnalyzePnL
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
        components = New ComponentModel.Container()
        Dim ChartArea2 As DataVisualization.Charting.ChartArea = New DataVisualization.Charting.ChartArea()
        Dim Legend1 As DataVisualization.Charting.Legend = New DataVisualization.Charting.Legend()
        Dim Series1 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        dgvPnLInfo = New DataGridView()
        Category = New DataGridViewTextBoxColumn()
        Amount = New DataGridViewTextBoxColumn()
        Label1 = New Label()
        GroupBox2 = New GroupBox()
        rdbCategory = New RadioButton()
        rdbAll = New RadioButton()
        pnlSankey = New Panel()
        crtCategory = New DataVisualization.Charting.Chart()
        GroupBox1 = New GroupBox()
        ttSankey = New ToolTip(components)
        ToolStrip1 = New ToolStrip()
        ToolStripExcelExport = New ToolStripButton()
        ToolStripPowerPointExport = New ToolStripButton()
        CType(dgvPnLInfo, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        pnlSankey.SuspendLayout()
        CType(crtCategory, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' dgvPnLInfo
        ' 
        dgvPnLInfo.AllowUserToAddRows = False
        dgvPnLInfo.AllowUserToDeleteRows = False
        dgvPnLInfo.AllowUserToResizeRows = False
        dgvPnLInfo.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvPnLInfo.Columns.AddRange(New DataGridViewColumn() {Category, Amount})
        dgvPnLInfo.EditMode = DataGridViewEditMode.EditProgrammatically
        dgvPnLInfo.Location = New Point(22, 96)
        dgvPnLInfo.Margin = New Padding(3, 4, 3, 4)
        dgvPnLInfo.Name = "dgvPnLInfo"
        dgvPnLInfo.ReadOnly = True
        dgvPnLInfo.RowHeadersWidth = 51
        dgvPnLInfo.RowTemplate.Height = 24
        dgvPnLInfo.Size = New Size(429, 627)
        dgvPnLInfo.TabIndex = 3
        ' 
        ' Category
        ' 
        Category.HeaderText = "Category"
        Category.MinimumWidth = 6
        Category.Name = "Category"
        Category.ReadOnly = True
        Category.Width = 180
        ' 
        ' Amount
        ' 
        Amount.HeaderText = "Amount ($)"
        Amount.MinimumWidth = 6
        Amount.Name = "Amount"
        Amount.ReadOnly = True
        Amount.Width = 125
        ' 
        ' Label1
        ' 
        Label1.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(21, 29)
        Label1.Name = "Label1"
        Label1.Size = New Size(430, 29)
        Label1.TabIndex = 5
        Label1.Text = "Profit and Loss Statment"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(rdbCategory)
        GroupBox2.Controls.Add(rdbAll)
        GroupBox2.Controls.Add(Label1)
        GroupBox2.Controls.Add(dgvPnLInfo)
        GroupBox2.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox2.Location = New Point(11, 92)
        GroupBox2.Margin = New Padding(3, 4, 3, 4)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New Padding(3, 4, 3, 4)
        GroupBox2.Size = New Size(469, 750)
        GroupBox2.TabIndex = 10
        GroupBox2.TabStop = False
        GroupBox2.Text = "Data"
        ' 
        ' rdbCategory
        ' 
        rdbCategory.AutoSize = True
        rdbCategory.Location = New Point(239, 61)
        rdbCategory.Margin = New Padding(3, 4, 3, 4)
        rdbCategory.Name = "rdbCategory"
        rdbCategory.Size = New Size(178, 22)
        rdbCategory.TabIndex = 7
        rdbCategory.Text = "Drill-down by Category"
        rdbCategory.UseVisualStyleBackColor = True
        ' 
        ' rdbAll
        ' 
        rdbAll.AutoSize = True
        rdbAll.Checked = True
        rdbAll.Location = New Point(55, 61)
        rdbAll.Margin = New Padding(3, 4, 3, 4)
        rdbAll.Name = "rdbAll"
        rdbAll.Size = New Size(161, 22)
        rdbAll.TabIndex = 6
        rdbAll.TabStop = True
        rdbAll.Text = "All Expenses Sorted"
        rdbAll.UseVisualStyleBackColor = True
        ' 
        ' pnlSankey
        ' 
        pnlSankey.Controls.Add(crtCategory)
        pnlSankey.Location = New Point(29, 32)
        pnlSankey.Margin = New Padding(3, 4, 3, 4)
        pnlSankey.Name = "pnlSankey"
        pnlSankey.Size = New Size(995, 700)
        pnlSankey.TabIndex = 12
        ' 
        ' crtCategory
        ' 
        ChartArea2.Name = "ChartArea1"
        crtCategory.ChartAreas.Add(ChartArea2)
        Legend1.Name = "Legend1"
        crtCategory.Legends.Add(Legend1)
        crtCategory.Location = New Point(3, 0)
        crtCategory.Margin = New Padding(3, 4, 3, 4)
        crtCategory.Name = "crtCategory"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        crtCategory.Series.Add(Series1)
        crtCategory.Size = New Size(989, 691)
        crtCategory.TabIndex = 1
        crtCategory.Text = "Chart1"
        crtCategory.Visible = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(pnlSankey)
        GroupBox1.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(498, 92)
        GroupBox1.Margin = New Padding(3, 4, 3, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(3, 4, 3, 4)
        GroupBox1.Size = New Size(1059, 750)
        GroupBox1.TabIndex = 14
        GroupBox1.TabStop = False
        GroupBox1.Text = "Chart"
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.AutoSize = False
        ToolStrip1.ImageScalingSize = New Size(40, 40)
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripExcelExport, ToolStripPowerPointExport})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1582, 76)
        ToolStrip1.TabIndex = 15
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' ToolStripExcelExport
        ' 
        ToolStripExcelExport.Image = My.Resources.ExcelExport
        ToolStripExcelExport.ImageTransparentColor = Color.Magenta
        ToolStripExcelExport.Name = "ToolStripExcelExport"
        ToolStripExcelExport.Size = New Size(94, 73)
        ToolStripExcelExport.Text = "Excel Export"
        ToolStripExcelExport.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' ToolStripPowerPointExport
        ' 
        ToolStripPowerPointExport.Image = My.Resources.PowerpointExport
        ToolStripPowerPointExport.ImageTransparentColor = Color.Magenta
        ToolStripPowerPointExport.Name = "ToolStripPowerPointExport"
        ToolStripPowerPointExport.Size = New Size(133, 73)
        ToolStripPowerPointExport.Text = "PowerPoint Export"
        ToolStripPowerPointExport.TextImageRelation = TextImageRelation.ImageAboveText
        ' 
        ' frmAnalyzePnL
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1582, 857)
        Controls.Add(ToolStrip1)
        Controls.Add(GroupBox1)
        Controls.Add(GroupBox2)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmAnalyzePnL"
        Text = "Cost and Profit vs. Production Volume"
        CType(dgvPnLInfo, ComponentModel.ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        pnlSankey.ResumeLayout(False)
        CType(crtCategory, ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents dgvPnLInfo As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents pnlSankey As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ttSankey As ToolTip
    Friend WithEvents crtCategory As DataVisualization.Charting.Chart
    Friend WithEvents rdbCategory As RadioButton
    Friend WithEvents rdbAll As RadioButton
    Friend WithEvents Category As DataGridViewTextBoxColumn
    Friend WithEvents Amount As DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripExcelExport As ToolStripButton
    Friend WithEvents ToolStripPowerPointExport As ToolStripButton
End Class
