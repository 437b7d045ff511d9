<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmIngredients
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmIngredients))
        btnCancel = New Button()
        btnOK = New Button()
        Label1 = New Label()
        IngredientsGrid = New DataGridView()
        cmsGrid = New ContextMenuStrip(components)
        mnuDeleteRows = New ToolStripMenuItem()
        btnImportExcel = New Button()
        Label2 = New Label()
        clmIngredientName = New DataGridViewTextBoxColumn()
        clmIngredientNumber = New DataGridViewTextBoxColumn()
        clmIngredientPercent = New DataGridViewTextBoxColumn()
        clmCost = New DataGridViewTextBoxColumn()
        clmIngredientComment = New DataGridViewTextBoxColumn()
        CType(IngredientsGrid, ComponentModel.ISupportInitialize).BeginInit()
        cmsGrid.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnCancel
        ' 
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(952, 522)
        btnCancel.Margin = New Padding(3, 4, 3, 4)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(75, 35)
        btnCancel.TabIndex = 13
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' btnOK
        ' 
        btnOK.DialogResult = DialogResult.OK
        btnOK.Location = New Point(860, 522)
        btnOK.Margin = New Padding(3, 4, 3, 4)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(75, 35)
        btnOK.TabIndex = 12
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = SystemColors.Control
        Label1.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(27, 24)
        Label1.Name = "Label1"
        Label1.Size = New Size(450, 72)
        Label1.TabIndex = 11
        Label1.Text = resources.GetString("Label1.Text")
        ' 
        ' IngredientsGrid
        ' 
        IngredientsGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        IngredientsGrid.Columns.AddRange(New DataGridViewColumn() {clmIngredientName, clmIngredientNumber, clmIngredientPercent, clmCost, clmIngredientComment})
        IngredientsGrid.Location = New Point(40, 142)
        IngredientsGrid.Margin = New Padding(3, 4, 3, 4)
        IngredientsGrid.Name = "IngredientsGrid"
        IngredientsGrid.RowHeadersWidth = 51
        IngredientsGrid.RowTemplate.Height = 24
        IngredientsGrid.Size = New Size(996, 356)
        IngredientsGrid.TabIndex = 10
        ' 
        ' cmsGrid
        ' 
        cmsGrid.ImageScalingSize = New Size(20, 20)
        cmsGrid.Items.AddRange(New ToolStripItem() {mnuDeleteRows})
        cmsGrid.Name = "cmsGrid"
        cmsGrid.Size = New Size(123, 28)
        ' 
        ' mnuDeleteRows
        ' 
        mnuDeleteRows.Name = "mnuDeleteRows"
        mnuDeleteRows.Size = New Size(122, 24)
        mnuDeleteRows.Text = "Delete"
        ' 
        ' btnImportExcel
        ' 
        btnImportExcel.Location = New Point(826, 12)
        btnImportExcel.Name = "btnImportExcel"
        btnImportExcel.Size = New Size(210, 43)
        btnImportExcel.TabIndex = 14
        btnImportExcel.Text = "Load From Excel"
        btnImportExcel.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(826, 58)
        Label2.Name = "Label2"
        Label2.Size = New Size(212, 72)
        Label2.TabIndex = 15
        Label2.Text = "Ensure your Excel sheet has column headers in the first row and data starting below."
        ' 
        ' clmIngredientName
        ' 
        clmIngredientName.HeaderText = "Ingredient Name"
        clmIngredientName.MinimumWidth = 6
        clmIngredientName.Name = "clmIngredientName"
        clmIngredientName.Width = 250
        ' 
        ' clmIngredientNumber
        ' 
        clmIngredientNumber.HeaderText = "Ingredient ID"
        clmIngredientNumber.MinimumWidth = 6
        clmIngredientNumber.Name = "clmIngredientNumber"
        clmIngredientNumber.Width = 125
        ' 
        ' clmIngredientPercent
        ' 
        clmIngredientPercent.HeaderText = "Percent"
        clmIngredientPercent.MinimumWidth = 6
        clmIngredientPercent.Name = "clmIngredientPercent"
        clmIngredientPercent.Width = 125
        ' 
        ' clmCost
        ' 
        clmCost.HeaderText = "Cost ($/ton)"
        clmCost.MinimumWidth = 6
        clmCost.Name = "clmCost"
        clmCost.Width = 125
        ' 
        ' clmIngredientComment
        ' 
        clmIngredientComment.HeaderText = "Comment"
        clmIngredientComment.MinimumWidth = 6
        clmIngredientComment.Name = "clmIngredientComment"
        clmIngredientComment.Width = 125
        ' 
        ' frmIngredients
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1062, 566)
        Controls.Add(Label2)
        Controls.Add(btnImportExcel)
        Controls.Add(btnCancel)
        Controls.Add(btnOK)
        Controls.Add(Label1)
        Controls.Add(IngredientsGrid)
        Location = New Point(600, 100)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmIngredients"
        Text = "Ingredients used by next unit operation"
        CType(IngredientsGrid, ComponentModel.ISupportInitialize).EndInit()
        cmsGrid.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents IngredientsGrid As DataGridView
    Friend WithEvents cmsGrid As ContextMenuStrip
    Friend WithEvents mnuDeleteRows As ToolStripMenuItem
  Friend WithEvents btnImportExcel As Button
  Friend WithEvents Label2 As Label
  Friend WithEvents clmIngredientName As DataGridViewTextBoxColumn
  Friend WithEvents clmIngredientNumber As DataGridViewTextBoxColumn
  Friend WithEvents clmIngredientPercent As DataGridViewTextBoxColumn
  Friend WithEvents clmCost As DataGridViewTextBoxColumn
  Friend WithEvents clmIngredientComment As DataGridViewTextBoxColumn
End Class
