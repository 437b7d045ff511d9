<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyze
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
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Me.dgvAnalyze = New System.Windows.Forms.DataGridView()
        Me.X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMin = New System.Windows.Forms.TextBox()
        Me.txtMax = New System.Windows.Forms.TextBox()
        Me.txtIncrement = New System.Windows.Forms.TextBox()
        Me.btnCalculate = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ThroughputChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripExcelExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripPowerPointExport = New System.Windows.Forms.ToolStripButton()
        CType(Me.dgvAnalyze, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ThroughputChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvAnalyze
        '
        Me.dgvAnalyze.AllowUserToAddRows = False
        Me.dgvAnalyze.AllowUserToDeleteRows = False
        Me.dgvAnalyze.AllowUserToResizeRows = False
        Me.dgvAnalyze.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAnalyze.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X, Me.Y1, Me.Y2, Me.Y3, Me.Y4, Me.Y5, Me.Y6})
        Me.dgvAnalyze.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvAnalyze.Location = New System.Drawing.Point(22, 96)
        Me.dgvAnalyze.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvAnalyze.Name = "dgvAnalyze"
        Me.dgvAnalyze.ReadOnly = True
        Me.dgvAnalyze.RowHeadersVisible = False
        Me.dgvAnalyze.RowHeadersWidth = 51
        Me.dgvAnalyze.RowTemplate.Height = 24
        Me.dgvAnalyze.Size = New System.Drawing.Size(591, 631)
        Me.dgvAnalyze.TabIndex = 7
        '
        'X
        '
        Me.X.HeaderText = "Production Volume (ton)"
        Me.X.Name = "X"
        Me.X.DefaultCellStyle.Format = "N0"
        Me.X.Width = 90
        '
        'Y1
        '
        Me.Y1.HeaderText = "Revenue ($)"
        Me.Y1.Name = "Y1"
        Me.Y1.DefaultCellStyle.Format = "N0"
        Me.Y1.Width = 90
        '
        'Y2
        '
        Me.Y2.HeaderText = "COGS ($)"
        Me.Y2.Name = "Y2"
        Me.Y2.DefaultCellStyle.Format = "N0"
        Me.Y2.Width = 80
        '
        'Y3
        '
        Me.Y3.HeaderText = "Operating Expenses ($)"
        Me.Y3.Name = "Y3"
        Me.Y3.DefaultCellStyle.Format = "N0"
        Me.Y3.Width = 85
        '
        'Y4
        '
        Me.Y4.HeaderText = "Depreciation ($)"
        Me.Y4.Name = "Y4"
        Me.Y4.DefaultCellStyle.Format = "N0"
        Me.Y4.Width = 80
        '
        'Y5
        '
        Me.Y5.HeaderText = "Operating Profit ($)"
        Me.Y5.Name = "Y5"
        Me.Y5.DefaultCellStyle.Format = "N0"
        Me.Y5.Width = 85
        '
        'Y6
        '
        Me.Y6.HeaderText = "Operating Margin"
        Me.Y6.Name = "Y6"
        Me.Y6.DefaultCellStyle.Format = "P1"
        Me.Y6.Width = 75
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Minimum"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(172, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Maximum"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(322, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 24)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Increment"
        '
        'txtMin
        '
        Me.txtMin.Location = New System.Drawing.Point(22, 60)
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(130, 27)
        Me.txtMin.TabIndex = 1
        '
        'txtMax
        '
        Me.txtMax.Location = New System.Drawing.Point(172, 60)
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(130, 27)
        Me.txtMax.TabIndex = 3
        '
        'txtIncrement
        '
        Me.txtIncrement.Location = New System.Drawing.Point(322, 60)
        Me.txtIncrement.Name = "txtIncrement"
        Me.txtIncrement.Size = New System.Drawing.Size(130, 27)
        Me.txtIncrement.TabIndex = 5
        '
        'btnCalculate
        '
        Me.btnCalculate.Location = New System.Drawing.Point(483, 56)
        Me.btnCalculate.Name = "btnCalculate"
        Me.btnCalculate.Size = New System.Drawing.Size(130, 34)
        Me.btnCalculate.TabIndex = 6
        Me.btnCalculate.Text = "Calculate"
        Me.btnCalculate.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtMin)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtMax)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtIncrement)
        Me.GroupBox2.Controls.Add(Me.btnCalculate)
        Me.GroupBox2.Controls.Add(Me.dgvAnalyze)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(11, 99)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(631, 735)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Data"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ThroughputChart)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(667, 99)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(890, 732)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Chart"
        '
        'ThroughputChart
        '
        ChartArea1.AxisX.Title = "Production Volume (ton)"
        ChartArea1.AxisY.Title = "Amount ($)"
        ChartArea1.AxisY.LabelStyle.Format = "#,##0"
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea1.Name = "ChartArea1"
        Me.ThroughputChart.ChartAreas.Add(ChartArea1)
        Legend1.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend1.Name = "Legend1"
        Me.ThroughputChart.Legends.Add(Legend1)
        Me.ThroughputChart.Location = New System.Drawing.Point(3, 25)
        Me.ThroughputChart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ThroughputChart.Name = "ThroughputChart"
        Me.ThroughputChart.Size = New System.Drawing.Size(883, 703)
        Me.ThroughputChart.TabIndex = 0
        Me.ThroughputChart.Text = "Chart1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripExcelExport, Me.ToolStripPowerPointExport})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1582, 76)
        Me.ToolStrip1.TabIndex = 15
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripExcelExport
        '
        Me.ToolStripExcelExport.Image = Global.My.Resources.Resources.ExcelExport
        Me.ToolStripExcelExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripExcelExport.Name = "ToolStripExcelExport"
        Me.ToolStripExcelExport.Size = New System.Drawing.Size(94, 73)
        Me.ToolStripExcelExport.Text = "Excel Export"
        Me.ToolStripExcelExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripPowerPointExport
        '
        Me.ToolStripPowerPointExport.Image = Global.My.Resources.Resources.PowerpointExport
        Me.ToolStripPowerPointExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripPowerPointExport.Name = "ToolStripPowerPointExport"
        Me.ToolStripPowerPointExport.Size = New System.Drawing.Size(133, 73)
        Me.ToolStripPowerPointExport.Text = "PowerPoint Export"
        Me.ToolStripPowerPointExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'frmAnalyze
        '
        Me.AcceptButton = Me.btnCalculate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1582, 867)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmAnalyze"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cost and Profit vs. Production Volume"
        CType(Me.dgvAnalyze, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ThroughputChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvAnalyze As DataGridView
    Friend WithEvents X As DataGridViewTextBoxColumn
    Friend WithEvents Y1 As DataGridViewTextBoxColumn
    Friend WithEvents Y2 As DataGridViewTextBoxColumn
    Friend WithEvents Y3 As DataGridViewTextBoxColumn
    Friend WithEvents Y4 As DataGridViewTextBoxColumn
    Friend WithEvents Y5 As DataGridViewTextBoxColumn
    Friend WithEvents Y6 As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtMin As TextBox
    Friend WithEvents txtMax As TextBox
    Friend WithEvents txtIncrement As TextBox
    Friend WithEvents btnCalculate As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents ThroughputChart As DataVisualization.Charting.Chart
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripExcelExport As ToolStripButton
    Friend WithEvents ToolStripPowerPointExport As ToolStripButton
End Class
