<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        PictureBox1 = New PictureBox()
        lblAppName = New Label()
        lblCopyright = New Label()
        btnOK = New Button()
        lblVersion = New Label()
        lnkEmail = New LinkLabel()
        lnkWebsite = New LinkLabel()
        lblTrademark = New Label()
        lblComment = New Label()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Location = New Point(12, 298)
        PictureBox1.Margin = New Padding(3, 4, 3, 4)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(600, 375)
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' lblAppName
        ' 
        lblAppName.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblAppName.Location = New Point(12, 31)
        lblAppName.Name = "lblAppName"
        lblAppName.Size = New Size(600, 38)
        lblAppName.TabIndex = 1
        lblAppName.Text = "Label1"
        lblAppName.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblCopyright
        ' 
        lblCopyright.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblCopyright.Location = New Point(12, 236)
        lblCopyright.Name = "lblCopyright"
        lblCopyright.Size = New Size(600, 38)
        lblCopyright.TabIndex = 1
        lblCopyright.Text = "Label1"
        lblCopyright.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnOK
        ' 
        btnOK.Location = New Point(537, 696)
        btnOK.Margin = New Padding(3, 4, 3, 4)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(75, 38)
        btnOK.TabIndex = 3
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' lblVersion
        ' 
        lblVersion.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblVersion.Location = New Point(12, 695)
        lblVersion.Name = "lblVersion"
        lblVersion.Size = New Size(600, 38)
        lblVersion.TabIndex = 1
        lblVersion.Text = "Label1"
        lblVersion.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lnkEmail
        ' 
        lnkEmail.AutoSize = True
        lnkEmail.Location = New Point(534, 254)
        lnkEmail.Name = "lnkEmail"
        lnkEmail.Size = New Size(79, 20)
        lnkEmail.TabIndex = 5
        lnkEmail.TabStop = True
        lnkEmail.Text = "LinkLabel2"
        lnkEmail.Visible = False
        ' 
        ' lnkWebsite
        ' 
        lnkWebsite.AutoSize = True
        lnkWebsite.Location = New Point(534, 216)
        lnkWebsite.Name = "lnkWebsite"
        lnkWebsite.Size = New Size(79, 20)
        lnkWebsite.TabIndex = 4
        lnkWebsite.TabStop = True
        lnkWebsite.Text = "LinkLabel1"
        lnkWebsite.Visible = False
        ' 
        ' lblTrademark
        ' 
        lblTrademark.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblTrademark.Location = New Point(13, 79)
        lblTrademark.Name = "lblTrademark"
        lblTrademark.Size = New Size(600, 38)
        lblTrademark.TabIndex = 1
        lblTrademark.Text = "Label1"
        lblTrademark.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblComment
        ' 
        lblComment.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblComment.Location = New Point(15, 116)
        lblComment.Name = "lblComment"
        lblComment.Size = New Size(600, 100)
        lblComment.TabIndex = 1
        lblComment.Text = "Label1"
        lblComment.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' frmAbout
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(627, 754)
        Controls.Add(lnkEmail)
        Controls.Add(lnkWebsite)
        Controls.Add(btnOK)
        Controls.Add(lblVersion)
        Controls.Add(lblTrademark)
        Controls.Add(lblComment)
        Controls.Add(lblCopyright)
        Controls.Add(lblAppName)
        Controls.Add(PictureBox1)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmAbout"
        StartPosition = FormStartPosition.CenterScreen
        Text = "About TEA Navigator"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblAppName As Label
    Friend WithEvents lblCopyright As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents lblVersion As Label
    Friend WithEvents lnkEmail As LinkLabel
    Friend WithEvents lnkWebsite As LinkLabel
    Friend WithEvents lblTrademark As Label
    Friend WithEvents lblComment As Label
End Class
