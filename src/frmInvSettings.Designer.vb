<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvSettings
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
        btnOK = New Button()
        btnCancel = New Button()
        txtExpFullYear = New TextBox()
        txtRevFullYear = New TextBox()
        txtExpStartPct = New TextBox()
        txtRevStartPct = New TextBox()
        Label3 = New Label()
        Label2 = New Label()
        txtFundRaising = New TextBox()
        Label1 = New Label()
        lblRate = New Label()
        txtDiscountRate = New TextBox()
        SuspendLayout()
        ' 
        ' btnOK
        ' 
        btnOK.Location = New Point(684, 409)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(94, 29)
        btnOK.TabIndex = 0
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' btnCancel
        ' 
        btnCancel.Location = New Point(584, 409)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(94, 29)
        btnCancel.TabIndex = 0
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' txtExpFullYear
        ' 
        txtExpFullYear.Location = New Point(494, 69)
        txtExpFullYear.Name = "txtExpFullYear"
        txtExpFullYear.Size = New Size(30, 27)
        txtExpFullYear.TabIndex = 31
        txtExpFullYear.Text = "1"
        ' 
        ' txtRevFullYear
        ' 
        txtRevFullYear.Location = New Point(494, 29)
        txtRevFullYear.Name = "txtRevFullYear"
        txtRevFullYear.Size = New Size(30, 27)
        txtRevFullYear.TabIndex = 32
        txtRevFullYear.Text = "1"
        ' 
        ' txtExpStartPct
        ' 
        txtExpStartPct.Location = New Point(153, 69)
        txtExpStartPct.Name = "txtExpStartPct"
        txtExpStartPct.Size = New Size(30, 27)
        txtExpStartPct.TabIndex = 33
        txtExpStartPct.Text = "100"
        ' 
        ' txtRevStartPct
        ' 
        txtRevStartPct.Location = New Point(153, 29)
        txtRevStartPct.Name = "txtRevStartPct"
        txtRevStartPct.Size = New Size(30, 27)
        txtRevStartPct.TabIndex = 34
        txtRevStartPct.Text = "100"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(27, 73)
        Label3.Name = "Label3"
        Label3.Size = New Size(459, 20)
        Label3.TabIndex = 29
        Label3.Text = "Start expenses at              % of max, and increase to 100% from year "
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(27, 33)
        Label2.Name = "Label2"
        Label2.Size = New Size(451, 20)
        Label2.TabIndex = 30
        Label2.Text = "Start revenue at              % of max, and increase to 100% from year "
        ' 
        ' txtFundRaising
        ' 
        txtFundRaising.Location = New Point(189, 155)
        txtFundRaising.Name = "txtFundRaising"
        txtFundRaising.Size = New Size(73, 27)
        txtFundRaising.TabIndex = 28
        txtFundRaising.Text = "1000"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(30, 158)
        Label1.Name = "Label1"
        Label1.Size = New Size(153, 20)
        Label1.TabIndex = 25
        Label1.Text = "Initial Investment ($K)"
        ' 
        ' lblRate
        ' 
        lblRate.AutoSize = True
        lblRate.Location = New Point(30, 113)
        lblRate.Name = "lblRate"
        lblRate.Size = New Size(130, 20)
        lblRate.TabIndex = 26
        lblRate.Text = "Discount Rate (%):"
        ' 
        ' txtDiscountRate
        ' 
        txtDiscountRate.Location = New Point(166, 110)
        txtDiscountRate.Name = "txtDiscountRate"
        txtDiscountRate.Size = New Size(28, 27)
        txtDiscountRate.TabIndex = 24
        txtDiscountRate.Text = "8"
        txtDiscountRate.TextAlign = HorizontalAlignment.Right
        ' 
        ' frmInvSettings
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(800, 450)
        Controls.Add(txtExpFullYear)
        Controls.Add(txtRevFullYear)
        Controls.Add(txtExpStartPct)
        Controls.Add(txtRevStartPct)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(txtFundRaising)
        Controls.Add(Label1)
        Controls.Add(lblRate)
        Controls.Add(txtDiscountRate)
        Controls.Add(btnCancel)
        Controls.Add(btnOK)
        Name = "frmInvSettings"
        Text = "Investor Hub Settings"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents txtExpFullYear As TextBox
    Friend WithEvents txtRevFullYear As TextBox
    Friend WithEvents txtExpStartPct As TextBox
    Friend WithEvents txtRevStartPct As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFundRaising As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblRate As Label
    Friend WithEvents txtDiscountRate As TextBox
End Class
