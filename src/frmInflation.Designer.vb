<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInflation
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInflation))
        ToolStripPowerPointExport = New ToolStripButton()
        ToolStrip1 = New ToolStrip()
        ToolStripExcelExport = New ToolStripButton()
        Column6 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewTextBoxColumn()
        Column4 = New DataGridViewTextBoxColumn()
        Label7 = New Label()
        lblTopTitle = New Label()
        Label3 = New Label()
        Column3 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        nudTarget = New NumericUpDown()
        Label2 = New Label()
        btnCalc = New Button()
        dgvSensitivity = New DataGridView()
        Column1 = New DataGridViewTextBoxColumn()
        Label5 = New Label()
        Label1 = New Label()
        dgvSelectToModify = New DataGridView()
        GroupBox2 = New GroupBox()
        GroupBox1 = New GroupBox()
        ToolStrip1.SuspendLayout()
        CType(nudTarget, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgvSensitivity, ComponentModel.ISupportInitialize).BeginInit()
        CType(dgvSelectToModify, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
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
        ' ToolStrip1
        ' 
        ToolStrip1.AutoSize = False
        ToolStrip1.ImageScalingSize = New Size(40, 40)
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripExcelExport, ToolStripPowerPointExport})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1582, 76)
        ToolStrip1.TabIndex = 4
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
        ' Column6
        ' 
        Column6.HeaderText = "Column6"
        Column6.MinimumWidth = 6
        Column6.Name = "Column6"
        Column6.Width = 125
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Column5"
        Column5.MinimumWidth = 6
        Column5.Name = "Column5"
        Column5.Width = 125
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Column4"
        Column4.MinimumWidth = 6
        Column4.Name = "Column4"
        Column4.Width = 125
        ' 
        ' Label7
        ' 
        Label7.BorderStyle = BorderStyle.Fixed3D
        Label7.Image = CType(resources.GetObject("Label7.Image"), Image)
        Label7.Location = New Point(25, 234)
        Label7.Name = "Label7"
        Label7.Size = New Size(33, 419)
        Label7.TabIndex = 5
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblTopTitle
        ' 
        lblTopTitle.BorderStyle = BorderStyle.Fixed3D
        lblTopTitle.FlatStyle = FlatStyle.Popup
        lblTopTitle.Location = New Point(185, 146)
        lblTopTitle.Name = "lblTopTitle"
        lblTopTitle.Size = New Size(672, 41)
        lblTopTitle.TabIndex = 4
        lblTopTitle.Text = "Production Year"
        lblTopTitle.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label3
        ' 
        Label3.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(18, 39)
        Label3.Name = "Label3"
        Label3.Size = New Size(839, 39)
        Label3.TabIndex = 1
        Label3.Text = "Operating Margin (%) vs. Annual Production Volume and Inflation"
        Label3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Column3"
        Column3.MinimumWidth = 6
        Column3.Name = "Column3"
        Column3.Width = 125
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Column2"
        Column2.MinimumWidth = 6
        Column2.Name = "Column2"
        Column2.Width = 125
        ' 
        ' nudTarget
        ' 
        nudTarget.Location = New Point(194, 99)
        nudTarget.Margin = New Padding(3, 4, 3, 4)
        nudTarget.Name = "nudTarget"
        nudTarget.Size = New Size(70, 27)
        nudTarget.TabIndex = 2
        nudTarget.Value = New Decimal(New Integer() {30, 0, 0, 0})
        ' 
        ' Label2
        ' 
        Label2.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(28, 82)
        Label2.Name = "Label2"
        Label2.Size = New Size(160, 64)
        Label2.TabIndex = 1
        Label2.Text = "Target Margin (%):"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnCalc
        ' 
        btnCalc.Location = New Point(300, 91)
        btnCalc.Margin = New Padding(3, 4, 3, 4)
        btnCalc.Name = "btnCalc"
        btnCalc.Size = New Size(120, 41)
        btnCalc.TabIndex = 1
        btnCalc.Text = "Calculate"
        btnCalc.UseVisualStyleBackColor = True
        ' 
        ' dgvSensitivity
        ' 
        dgvSensitivity.AllowUserToAddRows = False
        dgvSensitivity.AllowUserToDeleteRows = False
        dgvSensitivity.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSensitivity.Columns.AddRange(New DataGridViewColumn() {Column4, Column5, Column6})
        dgvSensitivity.Location = New Point(64, 195)
        dgvSensitivity.Margin = New Padding(3, 4, 3, 4)
        dgvSensitivity.Name = "dgvSensitivity"
        dgvSensitivity.RowHeadersVisible = False
        dgvSensitivity.RowHeadersWidth = 51
        dgvSensitivity.RowTemplate.Height = 24
        dgvSensitivity.Size = New Size(793, 456)
        dgvSensitivity.TabIndex = 1
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Column1"
        Column1.MinimumWidth = 6
        Column1.Name = "Column1"
        Column1.Width = 125
        ' 
        ' Label5
        ' 
        Label5.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label5.Location = New Point(27, 82)
        Label5.Name = "Label5"
        Label5.Size = New Size(547, 60)
        Label5.TabIndex = 1
        Label5.Text = "Modify the values of annual percentage change to see the effect of inflation on gr" & "oss margin"
        Label5.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label1
        ' 
        Label1.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(27, 44)
        Label1.Name = "Label1"
        Label1.Size = New Size(547, 34)
        Label1.TabIndex = 1
        Label1.Text = "Ingredients, Pack Material and Products"
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' dgvSelectToModify
        ' 
        dgvSelectToModify.AllowUserToAddRows = False
        dgvSelectToModify.AllowUserToDeleteRows = False
        dgvSelectToModify.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSelectToModify.Columns.AddRange(New DataGridViewColumn() {Column1, Column2, Column3})
        dgvSelectToModify.Location = New Point(27, 146)
        dgvSelectToModify.Margin = New Padding(3, 4, 3, 4)
        dgvSelectToModify.Name = "dgvSelectToModify"
        dgvSelectToModify.RowHeadersWidth = 51
        dgvSelectToModify.RowTemplate.Height = 24
        dgvSelectToModify.Size = New Size(547, 505)
        dgvSelectToModify.TabIndex = 0
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(Label7)
        GroupBox2.Controls.Add(lblTopTitle)
        GroupBox2.Controls.Add(Label3)
        GroupBox2.Controls.Add(nudTarget)
        GroupBox2.Controls.Add(Label2)
        GroupBox2.Controls.Add(btnCalc)
        GroupBox2.Controls.Add(dgvSensitivity)
        GroupBox2.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox2.Location = New Point(652, 92)
        GroupBox2.Margin = New Padding(3, 4, 3, 4)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Padding = New Padding(3, 4, 3, 4)
        GroupBox2.Size = New Size(877, 715)
        GroupBox2.TabIndex = 2
        GroupBox2.TabStop = False
        GroupBox2.Text = "Calculations"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(dgvSelectToModify)
        GroupBox1.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(12, 92)
        GroupBox1.Margin = New Padding(3, 4, 3, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(3, 4, 3, 4)
        GroupBox1.Size = New Size(614, 715)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        GroupBox1.Text = "Data"
        ' 
        ' frmInflation
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1582, 834)
        Controls.Add(ToolStrip1)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmInflation"
        Text = "Analyze costs variation over time"
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        CType(nudTarget, ComponentModel.ISupportInitialize).EndInit()
        CType(dgvSensitivity, ComponentModel.ISupportInitialize).EndInit()
        CType(dgvSelectToModify, ComponentModel.ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents ToolStripPowerPointExport As ToolStripButton
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripExcelExport As ToolStripButton
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Label7 As Label
    Friend WithEvents lblTopTitle As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents nudTarget As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCalc As Button
    Friend WithEvents dgvSensitivity As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Label5 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents dgvSelectToModify As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
End Class
