<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAIInsights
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
        txtAnswer = New TextBox()
        SuspendLayout()
        ' 
        ' txtAnswer
        ' 
        txtAnswer.Dock = DockStyle.Fill
        txtAnswer.Font = New Font("Segoe UI", 10F)
        txtAnswer.Multiline = True
        txtAnswer.Name = "txtAnswer"
        txtAnswer.ReadOnly = True
        txtAnswer.ScrollBars = ScrollBars.Vertical
        txtAnswer.TabIndex = 0
        ' 
        ' frmAIInsights
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(700, 480)
        Controls.Add(txtAnswer)
        Name = "frmAIInsights"
        StartPosition = FormStartPosition.CenterParent
        Text = "AI Insights"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents txtAnswer As TextBox
End Class
