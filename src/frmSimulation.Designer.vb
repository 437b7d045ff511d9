<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSimulation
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimulation))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pnlLegend = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnBottleneckSimStart = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.simVolume = New System.Windows.Forms.NumericUpDown()
        Me.lblVolume = New System.Windows.Forms.Label()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblHours = New System.Windows.Forms.Label()
        Me.nudDays = New System.Windows.Forms.NumericUpDown()
        Me.NudShifts = New System.Windows.Forms.NumericUpDown()
        Me.nudUtilization = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudMaxUtilization = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rdbOneUtilization = New System.Windows.Forms.RadioButton()
        Me.rdbkWhr = New System.Windows.Forms.RadioButton()
        Me.rdbManHours = New System.Windows.Forms.RadioButton()
        Me.rdbMultipleUtilization = New System.Windows.Forms.RadioButton()
        Me.rdbNumberUnits = New System.Windows.Forms.RadioButton()
        Me.rdbProductionHours = New System.Windows.Forms.RadioButton()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlTop.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.simVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudShifts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUtilization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudMaxUtilization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.GroupBox3)
        Me.pnlTop.Controls.Add(Me.GroupBox5)
        Me.pnlTop.Controls.Add(Me.GroupBox4)
        Me.pnlTop.Controls.Add(Me.GroupBox2)
        Me.pnlTop.Controls.Add(Me.GroupBox1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1924, 244)
        Me.pnlTop.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pnlLegend)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(1165, 15)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(326, 212)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Color Coded Scale"
        '
        'pnlLegend
        '
        Me.pnlLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlLegend.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlLegend.Location = New System.Drawing.Point(18, 32)
        Me.pnlLegend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlLegend.Name = "pnlLegend"
        Me.pnlLegend.Size = New System.Drawing.Size(294, 161)
        Me.pnlLegend.TabIndex = 6
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnBottleneckSimStart)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(1497, 15)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox5.Size = New System.Drawing.Size(341, 212)
        Me.GroupBox5.TabIndex = 12
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Live bottleneck analyzer"
        '
        'btnBottleneckSimStart
        '
        Me.btnBottleneckSimStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBottleneckSimStart.Location = New System.Drawing.Point(51, 154)
        Me.btnBottleneckSimStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBottleneckSimStart.Name = "btnBottleneckSimStart"
        Me.btnBottleneckSimStart.Size = New System.Drawing.Size(256, 45)
        Me.btnBottleneckSimStart.TabIndex = 0
        Me.btnBottleneckSimStart.Text = "Run Analysis"
        Me.btnBottleneckSimStart.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(17, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(311, 131)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.simVolume)
        Me.GroupBox4.Controls.Add(Me.lblVolume)
        Me.GroupBox4.Controls.Add(Me.btnReset)
        Me.GroupBox4.Controls.Add(Me.btnPause)
        Me.GroupBox4.Controls.Add(Me.btnStart)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(611, 15)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox4.Size = New System.Drawing.Size(273, 212)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Simulate"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(149, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ton"
        '
        'simVolume
        '
        Me.simVolume.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.simVolume.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.simVolume.Location = New System.Drawing.Point(69, 75)
        Me.simVolume.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.simVolume.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.simVolume.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.simVolume.Name = "simVolume"
        Me.simVolume.Size = New System.Drawing.Size(75, 24)
        Me.simVolume.TabIndex = 7
        Me.simVolume.ThousandsSeparator = True
        Me.simVolume.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblVolume
        '
        Me.lblVolume.AutoSize = True
        Me.lblVolume.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVolume.Location = New System.Drawing.Point(31, 43)
        Me.lblVolume.Name = "lblVolume"
        Me.lblVolume.Size = New System.Drawing.Size(188, 20)
        Me.lblVolume.TabIndex = 9
        Me.lblVolume.Text = "Annual Production Volume:"
        '
        'btnReset
        '
        Me.btnReset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.Location = New System.Drawing.Point(178, 129)
        Me.btnReset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(82, 59)
        Me.btnReset.TabIndex = 2
        Me.btnReset.Text = "⟳" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPause.Location = New System.Drawing.Point(96, 129)
        Me.btnPause.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(82, 59)
        Me.btnPause.TabIndex = 1
        Me.btnPause.Text = "⏸" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pause"
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStart.Location = New System.Drawing.Point(14, 129)
        Me.btnStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(82, 59)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "▶" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblHours)
        Me.GroupBox2.Controls.Add(Me.nudDays)
        Me.GroupBox2.Controls.Add(Me.NudShifts)
        Me.GroupBox2.Controls.Add(Me.nudUtilization)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(890, 15)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(269, 212)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Production Hours"
        '
        'lblHours
        '
        Me.lblHours.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHours.Location = New System.Drawing.Point(113, 161)
        Me.lblHours.Name = "lblHours"
        Me.lblHours.Size = New System.Drawing.Size(58, 32)
        Me.lblHours.TabIndex = 17
        Me.lblHours.Text = "0"
        Me.lblHours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudDays
        '
        Me.nudDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudDays.Location = New System.Drawing.Point(185, 98)
        Me.nudDays.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nudDays.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.nudDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Name = "nudDays"
        Me.nudDays.Size = New System.Drawing.Size(62, 24)
        Me.nudDays.TabIndex = 14
        Me.nudDays.Value = New Decimal(New Integer() {250, 0, 0, 0})
        '
        'NudShifts
        '
        Me.NudShifts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NudShifts.Location = New System.Drawing.Point(185, 65)
        Me.NudShifts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NudShifts.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NudShifts.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudShifts.Name = "NudShifts"
        Me.NudShifts.Size = New System.Drawing.Size(62, 24)
        Me.NudShifts.TabIndex = 15
        Me.NudShifts.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudUtilization
        '
        Me.nudUtilization.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudUtilization.Location = New System.Drawing.Point(185, 32)
        Me.nudUtilization.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nudUtilization.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudUtilization.Name = "nudUtilization"
        Me.nudUtilization.Size = New System.Drawing.Size(62, 24)
        Me.nudUtilization.TabIndex = 16
        Me.nudUtilization.Value = New Decimal(New Integer() {75, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(16, 66)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(155, 21)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Number of Shifts:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(16, 129)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(245, 32)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Available Annual Production Hours:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(16, 93)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(155, 32)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Annual Working Days:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(16, 27)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(155, 32)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Line Yield (%):"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.nudMaxUtilization)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rdbOneUtilization)
        Me.GroupBox1.Controls.Add(Me.rdbkWhr)
        Me.GroupBox1.Controls.Add(Me.rdbManHours)
        Me.GroupBox1.Controls.Add(Me.rdbMultipleUtilization)
        Me.GroupBox1.Controls.Add(Me.rdbNumberUnits)
        Me.GroupBox1.Controls.Add(Me.rdbProductionHours)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 15)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(594, 212)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Color-coded hotspots"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(254, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 20)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "%"
        '
        'nudMaxUtilization
        '
        Me.nudMaxUtilization.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMaxUtilization.Location = New System.Drawing.Point(193, 113)
        Me.nudMaxUtilization.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.nudMaxUtilization.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMaxUtilization.Name = "nudMaxUtilization"
        Me.nudMaxUtilization.Size = New System.Drawing.Size(55, 24)
        Me.nudMaxUtilization.TabIndex = 10
        Me.nudMaxUtilization.ThousandsSeparator = True
        Me.nudMaxUtilization.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(149, 40)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Maximum utilization " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "allowed of:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdbOneUtilization
        '
        Me.rdbOneUtilization.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbOneUtilization.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbOneUtilization.Location = New System.Drawing.Point(440, 32)
        Me.rdbOneUtilization.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbOneUtilization.Name = "rdbOneUtilization"
        Me.rdbOneUtilization.Size = New System.Drawing.Size(139, 59)
        Me.rdbOneUtilization.TabIndex = 3
        Me.rdbOneUtilization.Text = "Utilization" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with one machine"
        Me.rdbOneUtilization.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbOneUtilization.UseVisualStyleBackColor = True
        '
        'rdbkWhr
        '
        Me.rdbkWhr.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbkWhr.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbkWhr.Location = New System.Drawing.Point(296, 32)
        Me.rdbkWhr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbkWhr.Name = "rdbkWhr"
        Me.rdbkWhr.Size = New System.Drawing.Size(139, 59)
        Me.rdbkWhr.TabIndex = 3
        Me.rdbkWhr.Text = "Energy (kWhr)"
        Me.rdbkWhr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbkWhr.UseVisualStyleBackColor = True
        '
        'rdbManHours
        '
        Me.rdbManHours.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbManHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbManHours.Location = New System.Drawing.Point(152, 32)
        Me.rdbManHours.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbManHours.Name = "rdbManHours"
        Me.rdbManHours.Size = New System.Drawing.Size(139, 59)
        Me.rdbManHours.TabIndex = 3
        Me.rdbManHours.Text = "Labor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(man-hours)"
        Me.rdbManHours.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbManHours.UseVisualStyleBackColor = True
        '
        'rdbMultipleUtilization
        '
        Me.rdbMultipleUtilization.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbMultipleUtilization.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbMultipleUtilization.Location = New System.Drawing.Point(440, 99)
        Me.rdbMultipleUtilization.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbMultipleUtilization.Name = "rdbMultipleUtilization"
        Me.rdbMultipleUtilization.Size = New System.Drawing.Size(139, 59)
        Me.rdbMultipleUtilization.TabIndex = 3
        Me.rdbMultipleUtilization.Text = "Utilization with" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "multiple machines"
        Me.rdbMultipleUtilization.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbMultipleUtilization.UseVisualStyleBackColor = True
        '
        'rdbNumberUnits
        '
        Me.rdbNumberUnits.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbNumberUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbNumberUnits.Location = New System.Drawing.Point(296, 99)
        Me.rdbNumberUnits.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbNumberUnits.Name = "rdbNumberUnits"
        Me.rdbNumberUnits.Size = New System.Drawing.Size(139, 59)
        Me.rdbNumberUnits.TabIndex = 3
        Me.rdbNumberUnits.Text = "Machines needed per block"
        Me.rdbNumberUnits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbNumberUnits.UseVisualStyleBackColor = True
        '
        'rdbProductionHours
        '
        Me.rdbProductionHours.Appearance = System.Windows.Forms.Appearance.Button
        Me.rdbProductionHours.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbProductionHours.Location = New System.Drawing.Point(8, 32)
        Me.rdbProductionHours.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rdbProductionHours.Name = "rdbProductionHours"
        Me.rdbProductionHours.Size = New System.Drawing.Size(139, 59)
        Me.rdbProductionHours.TabIndex = 3
        Me.rdbProductionHours.Text = "Production hours required"
        Me.rdbProductionHours.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rdbProductionHours.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.BackColor = System.Drawing.Color.White
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 244)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1924, 623)
        Me.pnlBottom.TabIndex = 1
        '
        'frmSimulation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1924, 867)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSimulation"
        Me.Text = "Industrial Engineering Dashboard"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlTop.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.simVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudShifts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUtilization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudMaxUtilization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As Panel
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnReset As Button
    Friend WithEvents btnPause As Button
    Friend WithEvents btnStart As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdbProductionHours As RadioButton
    Friend WithEvents rdbOneUtilization As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblHours As Label
    Friend WithEvents nudDays As NumericUpDown
    Friend WithEvents NudShifts As NumericUpDown
    Friend WithEvents nudUtilization As NumericUpDown
    Friend WithEvents Label19 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents rdbkWhr As RadioButton
    Friend WithEvents rdbManHours As RadioButton
    Friend WithEvents rdbNumberUnits As RadioButton
    Friend WithEvents rdbMultipleUtilization As RadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents simVolume As NumericUpDown
    Friend WithEvents lblVolume As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents btnBottleneckSimStart As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents nudMaxUtilization As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents pnlLegend As Panel
    Friend WithEvents GroupBox3 As GroupBox
End Class
