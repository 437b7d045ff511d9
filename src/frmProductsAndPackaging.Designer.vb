<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductsAndPackaging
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductsAndPackaging))
        Label1 = New Label()
        ProductsGrid = New DataGridView()
        clmProductName = New DataGridViewTextBoxColumn()
        clmProductNumber = New DataGridViewTextBoxColumn()
        clmPercent = New DataGridViewTextBoxColumn()
        clmValue = New DataGridViewTextBoxColumn()
        clmComment = New DataGridViewTextBoxColumn()
        btnOK = New Button()
        btnCancel = New Button()
        PackagingGrid = New DataGridView()
        clmPackagingName = New DataGridViewTextBoxColumn()
        clmPackagingNumber = New DataGridViewTextBoxColumn()
        clmPackagingUsage = New DataGridViewTextBoxColumn()
        clmPackagingCost = New DataGridViewTextBoxColumn()
        clmPackagingComment = New DataGridViewTextBoxColumn()
        Label2 = New Label()
        Label3 = New Label()
        btnLoadProductsFromExcel = New Button()
        btnLoadPackagingFromExcel = New Button()
        CType(ProductsGrid, ComponentModel.ISupportInitialize).BeginInit()
        CType(PackagingGrid, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 9)
        Label1.Name = "Label1"
        Label1.Size = New Size(813, 80)
        Label1.TabIndex = 0
        Label1.Text = resources.GetString("Label1.Text")
        ' 
        ' ProductsGrid
        ' 
        ProductsGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ProductsGrid.Columns.AddRange(New DataGridViewColumn() {clmProductName, clmProductNumber, clmPercent, clmValue, clmComment})
        ProductsGrid.Location = New Point(23, 152)
        ProductsGrid.Margin = New Padding(3, 4, 3, 4)
        ProductsGrid.Name = "ProductsGrid"
        ProductsGrid.RowHeadersWidth = 51
        ProductsGrid.RowTemplate.Height = 24
        ProductsGrid.Size = New Size(1006, 250)
        ProductsGrid.TabIndex = 12
        ' 
        ' clmProductName
        ' 
        clmProductName.HeaderText = "Product Name"
        clmProductName.MinimumWidth = 6
        clmProductName.Name = "clmProductName"
        clmProductName.Width = 250
        ' 
        ' clmProductNumber
        ' 
        clmProductNumber.HeaderText = "Product ID"
        clmProductNumber.MinimumWidth = 6
        clmProductNumber.Name = "clmProductNumber"
        clmProductNumber.Width = 125
        ' 
        ' clmPercent
        ' 
        clmPercent.HeaderText = "Percent"
        clmPercent.MinimumWidth = 6
        clmPercent.Name = "clmPercent"
        clmPercent.Width = 125
        ' 
        ' clmValue
        ' 
        clmValue.HeaderText = "Value ($/ton)"
        clmValue.MinimumWidth = 6
        clmValue.Name = "clmValue"
        clmValue.Width = 125
        ' 
        ' clmComment
        ' 
        clmComment.HeaderText = "Comment"
        clmComment.MinimumWidth = 6
        clmComment.Name = "clmComment"
        clmComment.Width = 125
        ' 
        ' btnOK
        ' 
        btnOK.DialogResult = DialogResult.OK
        btnOK.ImeMode = ImeMode.NoControl
        btnOK.Location = New Point(869, 767)
        btnOK.Margin = New Padding(3, 4, 3, 4)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(75, 35)
        btnOK.TabIndex = 13
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' btnCancel
        ' 
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.ImeMode = ImeMode.NoControl
        btnCancel.Location = New Point(950, 767)
        btnCancel.Margin = New Padding(3, 4, 3, 4)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(75, 35)
        btnCancel.TabIndex = 15
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' PackagingGrid
        ' 
        PackagingGrid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        PackagingGrid.Columns.AddRange(New DataGridViewColumn() {clmPackagingName, clmPackagingNumber, clmPackagingUsage, clmPackagingCost, clmPackagingComment})
        PackagingGrid.Location = New Point(23, 474)
        PackagingGrid.Margin = New Padding(3, 4, 3, 4)
        PackagingGrid.Name = "PackagingGrid"
        PackagingGrid.RowHeadersWidth = 51
        PackagingGrid.RowTemplate.Height = 24
        PackagingGrid.Size = New Size(1006, 269)
        PackagingGrid.TabIndex = 14
        ' 
        ' clmPackagingName
        ' 
        clmPackagingName.HeaderText = "Packaging Name"
        clmPackagingName.MinimumWidth = 6
        clmPackagingName.Name = "clmPackagingName"
        clmPackagingName.Width = 250
        ' 
        ' clmPackagingNumber
        ' 
        clmPackagingNumber.HeaderText = "Packaging ID"
        clmPackagingNumber.MinimumWidth = 6
        clmPackagingNumber.Name = "clmPackagingNumber"
        clmPackagingNumber.Width = 125
        ' 
        ' clmPackagingUsage
        ' 
        clmPackagingUsage.HeaderText = "Usage (#/ton of finished product)"
        clmPackagingUsage.MinimumWidth = 6
        clmPackagingUsage.Name = "clmPackagingUsage"
        clmPackagingUsage.Width = 125
        ' 
        ' clmPackagingCost
        ' 
        clmPackagingCost.HeaderText = "Packaging Cost ($)"
        clmPackagingCost.MinimumWidth = 6
        clmPackagingCost.Name = "clmPackagingCost"
        clmPackagingCost.Width = 125
        ' 
        ' clmPackagingComment
        ' 
        clmPackagingComment.HeaderText = "Packaging Comment"
        clmPackagingComment.MinimumWidth = 6
        clmPackagingComment.Name = "clmPackagingComment"
        clmPackagingComment.Width = 125
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(23, 128)
        Label2.Name = "Label2"
        Label2.Size = New Size(231, 20)
        Label2.TabIndex = 16
        Label2.Text = "List of Products for this Process"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(23, 450)
        Label3.Name = "Label3"
        Label3.Size = New Size(340, 20)
        Label3.TabIndex = 16
        Label3.Text = "List of Packaging Materials Used in this Process"
        ' 
        ' btnLoadProductsFromExcel
        ' 
        btnLoadProductsFromExcel.Location = New Point(803, 115)
        btnLoadProductsFromExcel.Name = "btnLoadProductsFromExcel"
        btnLoadProductsFromExcel.Size = New Size(222, 35)
        btnLoadProductsFromExcel.TabIndex = 17
        btnLoadProductsFromExcel.Text = "Load Prodcuts From Excel"
        btnLoadProductsFromExcel.UseVisualStyleBackColor = True
        ' 
        ' btnLoadPackagingFromExcel
        ' 
        btnLoadPackagingFromExcel.Location = New Point(811, 438)
        btnLoadPackagingFromExcel.Name = "btnLoadPackagingFromExcel"
        btnLoadPackagingFromExcel.Size = New Size(222, 35)
        btnLoadPackagingFromExcel.TabIndex = 18
        btnLoadPackagingFromExcel.Text = "Load Packaging From Excel"
        btnLoadPackagingFromExcel.UseVisualStyleBackColor = True
        ' 
        ' frmProductsAndPackaging
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1045, 814)
        Controls.Add(btnLoadPackagingFromExcel)
        Controls.Add(btnLoadProductsFromExcel)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(ProductsGrid)
        Controls.Add(btnOK)
        Controls.Add(btnCancel)
        Controls.Add(PackagingGrid)
        Controls.Add(Label1)
        Name = "frmProductsAndPackaging"
        Text = "frmProductsAndPackaging"
        CType(ProductsGrid, ComponentModel.ISupportInitialize).EndInit()
        CType(PackagingGrid, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents ProductsGrid As DataGridView
    Friend WithEvents clmProductName As DataGridViewTextBoxColumn
    Friend WithEvents clmProductNumber As DataGridViewTextBoxColumn
    Friend WithEvents clmPercent As DataGridViewTextBoxColumn
    Friend WithEvents clmValue As DataGridViewTextBoxColumn
    Friend WithEvents clmComment As DataGridViewTextBoxColumn
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents PackagingGrid As DataGridView
    Friend WithEvents clmPackagingName As DataGridViewTextBoxColumn
    Friend WithEvents clmPackagingNumber As DataGridViewTextBoxColumn
    Friend WithEvents clmPackagingUsage As DataGridViewTextBoxColumn
    Friend WithEvents clmPackagingCost As DataGridViewTextBoxColumn
    Friend WithEvents clmPackagingComment As DataGridViewTextBoxColumn
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnLoadProductsFromExcel As Button
    Friend WithEvents btnLoadPackagingFromExcel As Button
End Class
