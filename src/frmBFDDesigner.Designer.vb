<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBFDDesigner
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
        Panel1 = New Panel()
        PictureBox1 = New PictureBox()
        lblLeft = New Label()
        lblRight = New Label()
        lblSecond = New Label()
        lblFirst = New Label()
        PictureBox3 = New PictureBox()
        PictureBox4 = New PictureBox()
        PictureBox5 = New PictureBox()
        lblArrow1 = New Label()
        lblArrow4 = New Label()
        lblArrow5 = New Label()
        PictureBox6 = New PictureBox()
        lblArrow3 = New Label()
        lblArrow2 = New Label()
        GroupBox1 = New GroupBox()
        GroupBox2 = New GroupBox()
        btnExit = New Button()
        btnSaveExit = New Button()
        btnFinance = New Button()
        btnScience = New Button()
        btnIndustrial = New Button()
        btnProcess = New Button()
        cmbSecond = New ComboBox()
        cmbFirst = New ComboBox()
        cmbRight = New ComboBox()
        cmbLeft = New ComboBox()
        cmbArrows = New ComboBox()
        Label15 = New Label()
        Label14 = New Label()
        Label13 = New Label()
        Label12 = New Label()
        Label11 = New Label()
        Label8 = New Label()
        Panel1.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox3, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox4, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox5, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox6, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.LightBlue
        Panel1.BorderStyle = BorderStyle.Fixed3D
        Panel1.Controls.Add(PictureBox1)
        Panel1.Controls.Add(lblLeft)
        Panel1.Controls.Add(lblRight)
        Panel1.Controls.Add(lblSecond)
        Panel1.Controls.Add(lblFirst)
        Panel1.Location = New Point(418, 209)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(210, 188)
        Panel1.TabIndex = 0
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = My.Resources.Centrifuging
        PictureBox1.Location = New Point(35, 0)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(140, 112)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' lblLeft
        ' 
        lblLeft.Font = New Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblLeft.Location = New Point(1, 38)
        lblLeft.Name = "lblLeft"
        lblLeft.Size = New Size(46, 57)
        lblLeft.TabIndex = 2
        lblLeft.Text = "75%"
        ' 
        ' lblRight
        ' 
        lblRight.Font = New Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblRight.Location = New Point(170, 38)
        lblRight.Name = "lblRight"
        lblRight.Size = New Size(46, 57)
        lblRight.TabIndex = 2
        lblRight.Text = "x1"
        ' 
        ' lblSecond
        ' 
        lblSecond.Font = New Font("Segoe UI", 13.8F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblSecond.Location = New Point(0, 150)
        lblSecond.Name = "lblSecond"
        lblSecond.Size = New Size(210, 32)
        lblSecond.TabIndex = 1
        lblSecond.Text = "👤 2           ⚡ 5kW"
        lblSecond.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblFirst
        ' 
        lblFirst.Font = New Font("Segoe UI", 16.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblFirst.Location = New Point(0, 112)
        lblFirst.Name = "lblFirst"
        lblFirst.Size = New Size(210, 38)
        lblFirst.TabIndex = 1
        lblFirst.Text = "Centrifuging"
        lblFirst.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' PictureBox3
        ' 
        PictureBox3.Image = My.Resources.Vertical_Arrow
        PictureBox3.Location = New Point(480, 406)
        PictureBox3.Name = "PictureBox3"
        PictureBox3.Size = New Size(86, 146)
        PictureBox3.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox3.TabIndex = 2
        PictureBox3.TabStop = False
        ' 
        ' PictureBox4
        ' 
        PictureBox4.Image = My.Resources.Horizontal_Arrow2
        PictureBox4.Location = New Point(322, 279)
        PictureBox4.Name = "PictureBox4"
        PictureBox4.Size = New Size(93, 51)
        PictureBox4.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox4.TabIndex = 3
        PictureBox4.TabStop = False
        ' 
        ' PictureBox5
        ' 
        PictureBox5.Image = My.Resources.Horizontal_Arrow2
        PictureBox5.Location = New Point(634, 279)
        PictureBox5.Name = "PictureBox5"
        PictureBox5.Size = New Size(93, 51)
        PictureBox5.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox5.TabIndex = 4
        PictureBox5.TabStop = False
        ' 
        ' lblArrow1
        ' 
        lblArrow1.Font = New Font("Segoe UI", 13F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblArrow1.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        lblArrow1.Location = New Point(368, 16)
        lblArrow1.Name = "lblArrow1"
        lblArrow1.Size = New Size(312, 28)
        lblArrow1.TabIndex = 5
        lblArrow1.Text = "Whole Milk 10.0 ton (100%)" & vbCrLf
        lblArrow1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblArrow4
        ' 
        lblArrow4.Font = New Font("Segoe UI", 13F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblArrow4.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        lblArrow4.Location = New Point(15, 276)
        lblArrow4.Name = "lblArrow4"
        lblArrow4.Size = New Size(302, 30)
        lblArrow4.TabIndex = 6
        lblArrow4.Text = "Skim Milk 9.6 ton (96%) "
        lblArrow4.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblArrow5
        ' 
        lblArrow5.Font = New Font("Segoe UI", 13F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblArrow5.ForeColor = Color.Red
        lblArrow5.Location = New Point(20, 306)
        lblArrow5.Name = "lblArrow5"
        lblArrow5.Size = New Size(297, 28)
        lblArrow5.TabIndex = 7
        lblArrow5.Text = "Sediment 0.03 ton (0.3%)"
        lblArrow5.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' PictureBox6
        ' 
        PictureBox6.Image = My.Resources.Vertical_Arrow
        PictureBox6.Location = New Point(480, 57)
        PictureBox6.Name = "PictureBox6"
        PictureBox6.Size = New Size(86, 146)
        PictureBox6.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox6.TabIndex = 2
        PictureBox6.TabStop = False
        ' 
        ' lblArrow3
        ' 
        lblArrow3.Font = New Font("Segoe UI", 13F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblArrow3.ForeColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        lblArrow3.Location = New Point(372, 555)
        lblArrow3.Name = "lblArrow3"
        lblArrow3.Size = New Size(308, 28)
        lblArrow3.TabIndex = 5
        lblArrow3.Text = "Cream 0.38 ton (3.8%)"
        lblArrow3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lblArrow2
        ' 
        lblArrow2.Font = New Font("Segoe UI", 13F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lblArrow2.ForeColor = Color.Green
        lblArrow2.Location = New Point(739, 279)
        lblArrow2.Name = "lblArrow2"
        lblArrow2.Size = New Size(251, 51)
        lblArrow2.TabIndex = 7
        lblArrow2.Text = "Buffer 0.01 ton (0.1%)"
        lblArrow2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lblArrow2)
        GroupBox1.Controls.Add(lblArrow5)
        GroupBox1.Controls.Add(lblArrow4)
        GroupBox1.Controls.Add(lblArrow3)
        GroupBox1.Controls.Add(lblArrow1)
        GroupBox1.Controls.Add(PictureBox5)
        GroupBox1.Controls.Add(PictureBox4)
        GroupBox1.Controls.Add(PictureBox6)
        GroupBox1.Controls.Add(PictureBox3)
        GroupBox1.Controls.Add(Panel1)
        GroupBox1.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(366, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1008, 598)
        GroupBox1.TabIndex = 9
        GroupBox1.TabStop = False
        GroupBox1.Text = "Example"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(btnExit)
        GroupBox2.Controls.Add(btnSaveExit)
        GroupBox2.Controls.Add(btnFinance)
        GroupBox2.Controls.Add(btnScience)
        GroupBox2.Controls.Add(btnIndustrial)
        GroupBox2.Controls.Add(btnProcess)
        GroupBox2.Controls.Add(cmbSecond)
        GroupBox2.Controls.Add(cmbFirst)
        GroupBox2.Controls.Add(cmbRight)
        GroupBox2.Controls.Add(cmbLeft)
        GroupBox2.Controls.Add(cmbArrows)
        GroupBox2.Controls.Add(Label15)
        GroupBox2.Controls.Add(Label14)
        GroupBox2.Controls.Add(Label13)
        GroupBox2.Controls.Add(Label12)
        GroupBox2.Controls.Add(Label11)
        GroupBox2.Controls.Add(Label8)
        GroupBox2.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox2.Location = New Point(13, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(335, 597)
        GroupBox2.TabIndex = 10
        GroupBox2.TabStop = False
        GroupBox2.Text = "Settings"
        ' 
        ' btnExit
        ' 
        btnExit.Location = New Point(220, 558)
        btnExit.Name = "btnExit"
        btnExit.Size = New Size(83, 29)
        btnExit.TabIndex = 3
        btnExit.Text = "Cancel Changes"
        btnExit.UseVisualStyleBackColor = True
        ' 
        ' btnSaveExit
        ' 
        btnSaveExit.Location = New Point(12, 558)
        btnSaveExit.Name = "btnSaveExit"
        btnSaveExit.Size = New Size(203, 29)
        btnSaveExit.TabIndex = 3
        btnSaveExit.Text = "Save Changes and Exit"
        btnSaveExit.UseVisualStyleBackColor = True
        ' 
        ' btnFinance
        ' 
        btnFinance.Location = New Point(12, 502)
        btnFinance.Name = "btnFinance"
        btnFinance.Size = New Size(291, 31)
        btnFinance.TabIndex = 2
        btnFinance.Text = "Finance"
        btnFinance.UseVisualStyleBackColor = True
        ' 
        ' btnScience
        ' 
        btnScience.Location = New Point(12, 464)
        btnScience.Name = "btnScience"
        btnScience.Size = New Size(291, 31)
        btnScience.TabIndex = 2
        btnScience.Text = "Science / Chemical"
        btnScience.UseVisualStyleBackColor = True
        ' 
        ' btnIndustrial
        ' 
        btnIndustrial.Location = New Point(12, 426)
        btnIndustrial.Name = "btnIndustrial"
        btnIndustrial.Size = New Size(291, 31)
        btnIndustrial.TabIndex = 2
        btnIndustrial.Text = "Industrial Engineering"
        btnIndustrial.UseVisualStyleBackColor = True
        ' 
        ' btnProcess
        ' 
        btnProcess.Location = New Point(12, 387)
        btnProcess.Name = "btnProcess"
        btnProcess.Size = New Size(291, 31)
        btnProcess.TabIndex = 2
        btnProcess.Text = "Process Engineering"
        btnProcess.UseVisualStyleBackColor = True
        ' 
        ' cmbSecond
        ' 
        cmbSecond.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSecond.FormattingEnabled = True
        cmbSecond.Items.AddRange(New Object() {"Name", "Operation", "Free Text", "Equipment Type", "Equipment Name", "Equipment Make", "Machine and Available Hours", "Labor Crew + Equipment Energy", "Equipment Cost + Equipment Maintenance", "Equipment Footprint + Equipment Throughput"})
        cmbSecond.Location = New Point(12, 311)
        cmbSecond.Name = "cmbSecond"
        cmbSecond.Size = New Size(294, 23)
        cmbSecond.TabIndex = 1
        ' 
        ' cmbFirst
        ' 
        cmbFirst.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFirst.FormattingEnabled = True
        cmbFirst.Items.AddRange(New Object() {"Name", "Operation", "Free Text", "Equipment Type", "Equipment Name", "Equipment Make"})
        cmbFirst.Location = New Point(12, 249)
        cmbFirst.Name = "cmbFirst"
        cmbFirst.Size = New Size(294, 23)
        cmbFirst.TabIndex = 1
        ' 
        ' cmbRight
        ' 
        cmbRight.DropDownStyle = ComboBoxStyle.DropDownList
        cmbRight.FormattingEnabled = True
        cmbRight.Items.AddRange(New Object() {"Temperature In", "Pressure", "Equipment Throughput", "Percent Utilization", "Number of Units"})
        cmbRight.Location = New Point(12, 188)
        cmbRight.Name = "cmbRight"
        cmbRight.Size = New Size(294, 23)
        cmbRight.TabIndex = 1
        ' 
        ' cmbLeft
        ' 
        cmbLeft.DropDownStyle = ComboBoxStyle.DropDownList
        cmbLeft.FormattingEnabled = True
        cmbLeft.Items.AddRange(New Object() {"Temperature Out", "Pressure", "Equipment Throughput", "Percent Utilization", "Labor Crew"})
        cmbLeft.Location = New Point(12, 126)
        cmbLeft.Name = "cmbLeft"
        cmbLeft.Size = New Size(294, 23)
        cmbLeft.TabIndex = 1
        ' 
        ' cmbArrows
        ' 
        cmbArrows.DropDownStyle = ComboBoxStyle.DropDownList
        cmbArrows.FormattingEnabled = True
        cmbArrows.Items.AddRange(New Object() {"Ton", "Percentage", "Both", "None"})
        cmbArrows.Location = New Point(12, 64)
        cmbArrows.Name = "cmbArrows"
        cmbArrows.Size = New Size(294, 23)
        cmbArrows.TabIndex = 1
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label15.Location = New Point(12, 358)
        Label15.Name = "Label15"
        Label15.Size = New Size(250, 15)
        Label15.TabIndex = 0
        Label15.Text = "Role-based visualization configurator:"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(12, 284)
        Label14.Name = "Label14"
        Label14.Size = New Size(72, 15)
        Label14.TabIndex = 0
        Label14.Text = "Second line"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(12, 222)
        Label13.Name = "Label13"
        Label13.Size = New Size(53, 15)
        Label13.TabIndex = 0
        Label13.Text = "First line"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(12, 160)
        Label12.Name = "Label12"
        Label12.Size = New Size(87, 15)
        Label12.TabIndex = 0
        Label12.Text = "Right to image"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(12, 98)
        Label11.Name = "Label11"
        Label11.Size = New Size(78, 15)
        Label11.TabIndex = 0
        Label11.Text = "Left to image"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(12, 37)
        Label8.Name = "Label8"
        Label8.Size = New Size(101, 15)
        Label8.TabIndex = 0
        Label8.Text = "Values on arrows"
        ' 
        ' frmBFDDesigner
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1384, 612)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Name = "frmBFDDesigner"
        Text = "Block Flow Diagram Designer"
        Panel1.ResumeLayout(False)
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox3, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox4, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox5, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox6, ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblFirst As Label
    Friend WithEvents lblRight As Label
    Friend WithEvents lblSecond As Label
    Friend WithEvents lblLeft As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents lblArrow1 As Label
    Friend WithEvents lblArrow4 As Label
    Friend WithEvents lblArrow5 As Label
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents lblArrow3 As Label
    Friend WithEvents lblArrow2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbArrows As ComboBox
    Friend WithEvents btnFinance As Button
    Friend WithEvents btnScience As Button
    Friend WithEvents btnIndustrial As Button
    Friend WithEvents btnProcess As Button
    Friend WithEvents cmbSecond As ComboBox
    Friend WithEvents cmbFirst As ComboBox
    Friend WithEvents cmbRight As ComboBox
    Friend WithEvents cmbLeft As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents btnExit As Button
    Friend WithEvents btnSaveExit As Button
End Class
