Partial Class graphout
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(graphout))
        Me.gTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.frameStat = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.text3 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.CheckStatFreqChart = New System.Windows.Forms.CheckBox
        Me.CheckStatLineOnBar = New System.Windows.Forms.CheckBox
        Me.CheckStatBar = New System.Windows.Forms.CheckBox
        Me.frameOC = New System.Windows.Forms.GroupBox
        Me.hScrollOC1 = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.hscrollOC0 = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.frameTrend = New System.Windows.Forms.GroupBox
        Me.LabelTrendAns = New System.Windows.Forms.Label
        Me.hScrollTrendSlope = New System.Windows.Forms.NumericUpDown
        Me.LabelTrendSlope = New System.Windows.Forms.Label
        Me.hScrollTrendInt = New System.Windows.Forms.NumericUpDown
        Me.Labeltrendint = New System.Windows.Forms.Label
        Me.frameFore = New System.Windows.Forms.GroupBox
        Me.hScrollFore = New System.Windows.Forms.NumericUpDown
        Me.LabelFore = New System.Windows.Forms.Label
        Me.frame3d1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.option3d110 = New System.Windows.Forms.RadioButton
        Me.option3d19 = New System.Windows.Forms.RadioButton
        Me.option3d18 = New System.Windows.Forms.RadioButton
        Me.option3d17 = New System.Windows.Forms.RadioButton
        Me.option3d16 = New System.Windows.Forms.RadioButton
        Me.option3d15 = New System.Windows.Forms.RadioButton
        Me.option3d14 = New System.Windows.Forms.RadioButton
        Me.option3d13 = New System.Windows.Forms.RadioButton
        Me.Problem = New System.Windows.Forms.DataGridView
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.option3d12 = New System.Windows.Forms.RadioButton
        Me.option3d11 = New System.Windows.Forms.RadioButton
        Me.option3d10 = New System.Windows.Forms.RadioButton
        Me.frameAxes = New System.Windows.Forms.GroupBox
        Me.cmdRedrawAxes1 = New System.Windows.Forms.Button
        Me.textAxes3 = New System.Windows.Forms.TextBox
        Me.textAxes2 = New System.Windows.Forms.TextBox
        Me.cmdRedrawAxes0 = New System.Windows.Forms.Button
        Me.textAxes1 = New System.Windows.Forms.TextBox
        Me.textAxes0 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.gridLines1 = New System.Windows.Forms.CheckBox
        Me.gridLines0 = New System.Windows.Forms.CheckBox
        Me.frameLearn = New System.Windows.Forms.GroupBox
        Me.hScrollLearn = New System.Windows.Forms.NumericUpDown
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveAsBMP = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SnipTSM = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.controlPanel = New System.Windows.Forms.Panel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.grZoom = New System.Windows.Forms.NumericUpDown
        Me.Button1 = New System.Windows.Forms.Button
        Me.gTab.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.frameStat.SuspendLayout()
        Me.frameOC.SuspendLayout()
        CType(Me.hScrollOC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hscrollOC0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameTrend.SuspendLayout()
        CType(Me.hScrollTrendSlope, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hScrollTrendInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameFore.SuspendLayout()
        CType(Me.hScrollFore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frame3d1.SuspendLayout()
        CType(Me.Problem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameAxes.SuspendLayout()
        Me.frameLearn.SuspendLayout()
        CType(Me.hScrollLearn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.controlPanel.SuspendLayout()
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gTab
        '
        Me.gTab.Controls.Add(Me.TabPage1)
        Me.gTab.Controls.Add(Me.TabPage2)
        Me.gTab.Dock = System.Windows.Forms.DockStyle.Top
        Me.gTab.Location = New System.Drawing.Point(0, 0)
        Me.gTab.Name = "gTab"
        Me.gTab.SelectedIndex = 0
        Me.gTab.Size = New System.Drawing.Size(838, 20)
        Me.gTab.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Linen
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(830, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(108, 0)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel1.Controls.Add(Me.frameStat)
        Me.Panel1.Controls.Add(Me.frameOC)
        Me.Panel1.Controls.Add(Me.frameTrend)
        Me.Panel1.Controls.Add(Me.frameFore)
        Me.Panel1.Controls.Add(Me.frame3d1)
        Me.Panel1.Controls.Add(Me.frameAxes)
        Me.Panel1.Controls.Add(Me.frameLearn)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(649, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(189, 528)
        Me.Panel1.TabIndex = 2
        '
        'frameStat
        '
        Me.frameStat.Controls.Add(Me.Label8)
        Me.frameStat.Controls.Add(Me.text3)
        Me.frameStat.Controls.Add(Me.Label10)
        Me.frameStat.Controls.Add(Me.CheckStatFreqChart)
        Me.frameStat.Controls.Add(Me.CheckStatLineOnBar)
        Me.frameStat.Controls.Add(Me.CheckStatBar)
        Me.frameStat.Location = New System.Drawing.Point(13, 513)
        Me.frameStat.Name = "frameStat"
        Me.frameStat.Size = New System.Drawing.Size(131, 144)
        Me.frameStat.TabIndex = 6
        Me.frameStat.TabStop = False
        Me.frameStat.Text = "Options"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Label9"
        '
        'text3
        '
        Me.text3.Location = New System.Drawing.Point(83, 95)
        Me.text3.Name = "text3"
        Me.text3.Size = New System.Drawing.Size(41, 20)
        Me.text3.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 97)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Class width"
        '
        'CheckStatFreqChart
        '
        Me.CheckStatFreqChart.AutoSize = True
        Me.CheckStatFreqChart.Location = New System.Drawing.Point(6, 67)
        Me.CheckStatFreqChart.Name = "CheckStatFreqChart"
        Me.CheckStatFreqChart.Size = New System.Drawing.Size(103, 17)
        Me.CheckStatFreqChart.TabIndex = 2
        Me.CheckStatFreqChart.Text = "Frequency chart"
        Me.CheckStatFreqChart.UseVisualStyleBackColor = True
        '
        'CheckStatLineOnBar
        '
        Me.CheckStatLineOnBar.AutoSize = True
        Me.CheckStatLineOnBar.Location = New System.Drawing.Point(6, 45)
        Me.CheckStatLineOnBar.Name = "CheckStatLineOnBar"
        Me.CheckStatLineOnBar.Size = New System.Drawing.Size(79, 17)
        Me.CheckStatLineOnBar.TabIndex = 1
        Me.CheckStatLineOnBar.Text = "Display line"
        Me.CheckStatLineOnBar.UseVisualStyleBackColor = True
        '
        'CheckStatBar
        '
        Me.CheckStatBar.AutoSize = True
        Me.CheckStatBar.Location = New System.Drawing.Point(6, 22)
        Me.CheckStatBar.Name = "CheckStatBar"
        Me.CheckStatBar.Size = New System.Drawing.Size(78, 17)
        Me.CheckStatBar.TabIndex = 0
        Me.CheckStatBar.Text = "Display bar"
        Me.CheckStatBar.UseVisualStyleBackColor = True
        '
        'frameOC
        '
        Me.frameOC.Controls.Add(Me.hScrollOC1)
        Me.frameOC.Controls.Add(Me.Label6)
        Me.frameOC.Controls.Add(Me.hscrollOC0)
        Me.frameOC.Controls.Add(Me.Label7)
        Me.frameOC.Location = New System.Drawing.Point(9, 427)
        Me.frameOC.Name = "frameOC"
        Me.frameOC.Size = New System.Drawing.Size(132, 80)
        Me.frameOC.TabIndex = 5
        Me.frameOC.TabStop = False
        Me.frameOC.Text = "OC Curve Parameters"
        '
        'hScrollOC1
        '
        Me.hScrollOC1.Location = New System.Drawing.Point(59, 54)
        Me.hScrollOC1.Name = "hScrollOC1"
        Me.hScrollOC1.Size = New System.Drawing.Size(67, 20)
        Me.hScrollOC1.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "c"
        '
        'hscrollOC0
        '
        Me.hscrollOC0.Location = New System.Drawing.Point(59, 26)
        Me.hscrollOC0.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.hscrollOC0.Name = "hscrollOC0"
        Me.hscrollOC0.Size = New System.Drawing.Size(67, 20)
        Me.hscrollOC0.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "n"
        '
        'frameTrend
        '
        Me.frameTrend.Controls.Add(Me.LabelTrendAns)
        Me.frameTrend.Controls.Add(Me.hScrollTrendSlope)
        Me.frameTrend.Controls.Add(Me.LabelTrendSlope)
        Me.frameTrend.Controls.Add(Me.hScrollTrendInt)
        Me.frameTrend.Controls.Add(Me.Labeltrendint)
        Me.frameTrend.Location = New System.Drawing.Point(11, 332)
        Me.frameTrend.Name = "frameTrend"
        Me.frameTrend.Size = New System.Drawing.Size(133, 123)
        Me.frameTrend.TabIndex = 4
        Me.frameTrend.TabStop = False
        Me.frameTrend.Text = "Trend Analysis Parameters"
        '
        'LabelTrendAns
        '
        Me.LabelTrendAns.AutoSize = True
        Me.LabelTrendAns.Location = New System.Drawing.Point(12, 99)
        Me.LabelTrendAns.Name = "LabelTrendAns"
        Me.LabelTrendAns.Size = New System.Drawing.Size(34, 13)
        Me.LabelTrendAns.TabIndex = 4
        Me.LabelTrendAns.Text = "Slope"
        '
        'hScrollTrendSlope
        '
        Me.hScrollTrendSlope.Location = New System.Drawing.Point(60, 71)
        Me.hScrollTrendSlope.Name = "hScrollTrendSlope"
        Me.hScrollTrendSlope.Size = New System.Drawing.Size(67, 20)
        Me.hScrollTrendSlope.TabIndex = 3
        '
        'LabelTrendSlope
        '
        Me.LabelTrendSlope.AutoSize = True
        Me.LabelTrendSlope.Location = New System.Drawing.Point(5, 71)
        Me.LabelTrendSlope.Name = "LabelTrendSlope"
        Me.LabelTrendSlope.Size = New System.Drawing.Size(34, 13)
        Me.LabelTrendSlope.TabIndex = 2
        Me.LabelTrendSlope.Text = "Slope"
        '
        'hScrollTrendInt
        '
        Me.hScrollTrendInt.Location = New System.Drawing.Point(60, 43)
        Me.hScrollTrendInt.Name = "hScrollTrendInt"
        Me.hScrollTrendInt.Size = New System.Drawing.Size(67, 20)
        Me.hScrollTrendInt.TabIndex = 1
        '
        'Labeltrendint
        '
        Me.Labeltrendint.AutoSize = True
        Me.Labeltrendint.Location = New System.Drawing.Point(5, 45)
        Me.Labeltrendint.Name = "Labeltrendint"
        Me.Labeltrendint.Size = New System.Drawing.Size(49, 13)
        Me.Labeltrendint.TabIndex = 0
        Me.Labeltrendint.Text = "Intercept"
        '
        'frameFore
        '
        Me.frameFore.Controls.Add(Me.hScrollFore)
        Me.frameFore.Controls.Add(Me.LabelFore)
        Me.frameFore.Location = New System.Drawing.Point(11, 244)
        Me.frameFore.Name = "frameFore"
        Me.frameFore.Size = New System.Drawing.Size(133, 82)
        Me.frameFore.TabIndex = 3
        Me.frameFore.TabStop = False
        Me.frameFore.Text = "Forecasting parameter"
        '
        'hScrollFore
        '
        Me.hScrollFore.Location = New System.Drawing.Point(47, 29)
        Me.hScrollFore.Name = "hScrollFore"
        Me.hScrollFore.Size = New System.Drawing.Size(52, 20)
        Me.hScrollFore.TabIndex = 1
        Me.hScrollFore.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelFore
        '
        Me.LabelFore.AutoSize = True
        Me.LabelFore.Location = New System.Drawing.Point(13, 31)
        Me.LabelFore.Name = "LabelFore"
        Me.LabelFore.Size = New System.Drawing.Size(33, 13)
        Me.LabelFore.TabIndex = 0
        Me.LabelFore.Text = "alpha"
        '
        'frame3d1
        '
        Me.frame3d1.Controls.Add(Me.Label2)
        Me.frame3d1.Controls.Add(Me.option3d110)
        Me.frame3d1.Controls.Add(Me.option3d19)
        Me.frame3d1.Controls.Add(Me.option3d18)
        Me.frame3d1.Controls.Add(Me.option3d17)
        Me.frame3d1.Controls.Add(Me.option3d16)
        Me.frame3d1.Controls.Add(Me.option3d15)
        Me.frame3d1.Controls.Add(Me.option3d14)
        Me.frame3d1.Controls.Add(Me.option3d13)
        Me.frame3d1.Controls.Add(Me.Problem)
        Me.frame3d1.Controls.Add(Me.option3d12)
        Me.frame3d1.Controls.Add(Me.option3d11)
        Me.frame3d1.Controls.Add(Me.option3d10)
        Me.frame3d1.Location = New System.Drawing.Point(12, 69)
        Me.frame3d1.Name = "frame3d1"
        Me.frame3d1.Size = New System.Drawing.Size(137, 77)
        Me.frame3d1.TabIndex = 2
        Me.frame3d1.TabStop = False
        Me.frame3d1.Text = "Constraint Display"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 358)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Label1"
        '
        'option3d110
        '
        Me.option3d110.AutoSize = True
        Me.option3d110.Location = New System.Drawing.Point(13, 249)
        Me.option3d110.Name = "option3d110"
        Me.option3d110.Size = New System.Drawing.Size(90, 17)
        Me.option3d110.TabIndex = 12
        Me.option3d110.TabStop = True
        Me.option3d110.Tag = "10"
        Me.option3d110.Text = "RadioButton1"
        Me.option3d110.UseVisualStyleBackColor = True
        '
        'option3d19
        '
        Me.option3d19.AutoSize = True
        Me.option3d19.Location = New System.Drawing.Point(13, 226)
        Me.option3d19.Name = "option3d19"
        Me.option3d19.Size = New System.Drawing.Size(90, 17)
        Me.option3d19.TabIndex = 11
        Me.option3d19.TabStop = True
        Me.option3d19.Tag = "9"
        Me.option3d19.Text = "RadioButton1"
        Me.option3d19.UseVisualStyleBackColor = True
        '
        'option3d18
        '
        Me.option3d18.AutoSize = True
        Me.option3d18.Location = New System.Drawing.Point(13, 203)
        Me.option3d18.Name = "option3d18"
        Me.option3d18.Size = New System.Drawing.Size(90, 17)
        Me.option3d18.TabIndex = 10
        Me.option3d18.TabStop = True
        Me.option3d18.Tag = "8"
        Me.option3d18.Text = "RadioButton1"
        Me.option3d18.UseVisualStyleBackColor = True
        '
        'option3d17
        '
        Me.option3d17.AutoSize = True
        Me.option3d17.Location = New System.Drawing.Point(13, 180)
        Me.option3d17.Name = "option3d17"
        Me.option3d17.Size = New System.Drawing.Size(90, 17)
        Me.option3d17.TabIndex = 9
        Me.option3d17.TabStop = True
        Me.option3d17.Tag = "7"
        Me.option3d17.Text = "RadioButton1"
        Me.option3d17.UseVisualStyleBackColor = True
        '
        'option3d16
        '
        Me.option3d16.AutoSize = True
        Me.option3d16.Location = New System.Drawing.Point(13, 157)
        Me.option3d16.Name = "option3d16"
        Me.option3d16.Size = New System.Drawing.Size(90, 17)
        Me.option3d16.TabIndex = 8
        Me.option3d16.TabStop = True
        Me.option3d16.Tag = "6"
        Me.option3d16.Text = "RadioButton1"
        Me.option3d16.UseVisualStyleBackColor = True
        '
        'option3d15
        '
        Me.option3d15.AutoSize = True
        Me.option3d15.Location = New System.Drawing.Point(13, 134)
        Me.option3d15.Name = "option3d15"
        Me.option3d15.Size = New System.Drawing.Size(90, 17)
        Me.option3d15.TabIndex = 7
        Me.option3d15.TabStop = True
        Me.option3d15.Tag = "5"
        Me.option3d15.Text = "RadioButton1"
        Me.option3d15.UseVisualStyleBackColor = True
        '
        'option3d14
        '
        Me.option3d14.AutoSize = True
        Me.option3d14.Location = New System.Drawing.Point(13, 111)
        Me.option3d14.Name = "option3d14"
        Me.option3d14.Size = New System.Drawing.Size(90, 17)
        Me.option3d14.TabIndex = 6
        Me.option3d14.TabStop = True
        Me.option3d14.Tag = "4"
        Me.option3d14.Text = "RadioButton1"
        Me.option3d14.UseVisualStyleBackColor = True
        '
        'option3d13
        '
        Me.option3d13.AutoSize = True
        Me.option3d13.Location = New System.Drawing.Point(8, 88)
        Me.option3d13.Name = "option3d13"
        Me.option3d13.Size = New System.Drawing.Size(90, 17)
        Me.option3d13.TabIndex = 5
        Me.option3d13.TabStop = True
        Me.option3d13.Tag = "3"
        Me.option3d13.Text = "RadioButton1"
        Me.option3d13.UseVisualStyleBackColor = True
        '
        'Problem
        '
        Me.Problem.AllowUserToAddRows = False
        Me.Problem.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Problem.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Problem.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.Problem.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.Problem.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.Problem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Problem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4})
        Me.Problem.Location = New System.Drawing.Point(8, 273)
        Me.Problem.Name = "Problem"
        Me.Problem.ReadOnly = True
        Me.Problem.RowHeadersVisible = False
        Me.Problem.Size = New System.Drawing.Size(110, 70)
        Me.Problem.TabIndex = 4
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Items.AddRange(New Object() {"<=", "=", ">="})
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'option3d12
        '
        Me.option3d12.AutoSize = True
        Me.option3d12.Location = New System.Drawing.Point(5, 65)
        Me.option3d12.Name = "option3d12"
        Me.option3d12.Size = New System.Drawing.Size(90, 17)
        Me.option3d12.TabIndex = 3
        Me.option3d12.TabStop = True
        Me.option3d12.Tag = "2"
        Me.option3d12.Text = "RadioButton1"
        Me.option3d12.UseVisualStyleBackColor = True
        '
        'option3d11
        '
        Me.option3d11.AutoSize = True
        Me.option3d11.Location = New System.Drawing.Point(5, 42)
        Me.option3d11.Name = "option3d11"
        Me.option3d11.Size = New System.Drawing.Size(90, 17)
        Me.option3d11.TabIndex = 2
        Me.option3d11.TabStop = True
        Me.option3d11.Tag = "1"
        Me.option3d11.Text = "RadioButton1"
        Me.option3d11.UseVisualStyleBackColor = True
        '
        'option3d10
        '
        Me.option3d10.AutoSize = True
        Me.option3d10.Location = New System.Drawing.Point(5, 19)
        Me.option3d10.Name = "option3d10"
        Me.option3d10.Size = New System.Drawing.Size(90, 17)
        Me.option3d10.TabIndex = 1
        Me.option3d10.TabStop = True
        Me.option3d10.Tag = "0"
        Me.option3d10.Text = "RadioButton1"
        Me.option3d10.UseVisualStyleBackColor = True
        '
        'frameAxes
        '
        Me.frameAxes.Controls.Add(Me.cmdRedrawAxes1)
        Me.frameAxes.Controls.Add(Me.textAxes3)
        Me.frameAxes.Controls.Add(Me.textAxes2)
        Me.frameAxes.Controls.Add(Me.cmdRedrawAxes0)
        Me.frameAxes.Controls.Add(Me.textAxes1)
        Me.frameAxes.Controls.Add(Me.textAxes0)
        Me.frameAxes.Controls.Add(Me.Label5)
        Me.frameAxes.Controls.Add(Me.Label4)
        Me.frameAxes.Controls.Add(Me.Label3)
        Me.frameAxes.Controls.Add(Me.Label1)
        Me.frameAxes.Controls.Add(Me.gridLines1)
        Me.frameAxes.Controls.Add(Me.gridLines0)
        Me.frameAxes.Location = New System.Drawing.Point(12, 152)
        Me.frameAxes.Name = "frameAxes"
        Me.frameAxes.Size = New System.Drawing.Size(137, 86)
        Me.frameAxes.TabIndex = 1
        Me.frameAxes.TabStop = False
        Me.frameAxes.Text = "Scale graph"
        '
        'cmdRedrawAxes1
        '
        Me.cmdRedrawAxes1.Location = New System.Drawing.Point(8, 219)
        Me.cmdRedrawAxes1.Name = "cmdRedrawAxes1"
        Me.cmdRedrawAxes1.Size = New System.Drawing.Size(112, 26)
        Me.cmdRedrawAxes1.TabIndex = 4
        Me.cmdRedrawAxes1.Text = "Reset to default"
        Me.cmdRedrawAxes1.UseVisualStyleBackColor = True
        '
        'textAxes3
        '
        Me.textAxes3.Location = New System.Drawing.Point(65, 105)
        Me.textAxes3.Name = "textAxes3"
        Me.textAxes3.Size = New System.Drawing.Size(53, 20)
        Me.textAxes3.TabIndex = 9
        '
        'textAxes2
        '
        Me.textAxes2.Location = New System.Drawing.Point(65, 79)
        Me.textAxes2.Name = "textAxes2"
        Me.textAxes2.Size = New System.Drawing.Size(53, 20)
        Me.textAxes2.TabIndex = 8
        '
        'cmdRedrawAxes0
        '
        Me.cmdRedrawAxes0.Location = New System.Drawing.Point(8, 177)
        Me.cmdRedrawAxes0.Name = "cmdRedrawAxes0"
        Me.cmdRedrawAxes0.Size = New System.Drawing.Size(111, 26)
        Me.cmdRedrawAxes0.TabIndex = 3
        Me.cmdRedrawAxes0.Text = "Redraw"
        Me.cmdRedrawAxes0.UseVisualStyleBackColor = True
        '
        'textAxes1
        '
        Me.textAxes1.Location = New System.Drawing.Point(65, 53)
        Me.textAxes1.Name = "textAxes1"
        Me.textAxes1.Size = New System.Drawing.Size(53, 20)
        Me.textAxes1.TabIndex = 7
        '
        'textAxes0
        '
        Me.textAxes0.Location = New System.Drawing.Point(66, 27)
        Me.textAxes0.Name = "textAxes0"
        Me.textAxes0.Size = New System.Drawing.Size(53, 20)
        Me.textAxes0.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "y maximum"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "y minimum"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "x maximum"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "x minimum"
        '
        'gridLines1
        '
        Me.gridLines1.AutoSize = True
        Me.gridLines1.Location = New System.Drawing.Point(7, 154)
        Me.gridLines1.Name = "gridLines1"
        Me.gridLines1.Size = New System.Drawing.Size(96, 17)
        Me.gridLines1.TabIndex = 1
        Me.gridLines1.Text = "y axis grid lines"
        Me.gridLines1.UseVisualStyleBackColor = True
        '
        'gridLines0
        '
        Me.gridLines0.AutoSize = True
        Me.gridLines0.Location = New System.Drawing.Point(7, 131)
        Me.gridLines0.Name = "gridLines0"
        Me.gridLines0.Size = New System.Drawing.Size(96, 17)
        Me.gridLines0.TabIndex = 0
        Me.gridLines0.Text = "x axis grid lines"
        Me.gridLines0.UseVisualStyleBackColor = True
        '
        'frameLearn
        '
        Me.frameLearn.Controls.Add(Me.hScrollLearn)
        Me.frameLearn.Location = New System.Drawing.Point(12, 2)
        Me.frameLearn.Name = "frameLearn"
        Me.frameLearn.Size = New System.Drawing.Size(132, 100)
        Me.frameLearn.TabIndex = 0
        Me.frameLearn.TabStop = False
        Me.frameLearn.Text = "Learning curve coefficient"
        '
        'hScrollLearn
        '
        Me.hScrollLearn.DecimalPlaces = 2
        Me.hScrollLearn.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.hScrollLearn.Location = New System.Drawing.Point(14, 41)
        Me.hScrollLearn.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.hScrollLearn.Name = "hScrollLearn"
        Me.hScrollLearn.Size = New System.Drawing.Size(101, 20)
        Me.hScrollLearn.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsBMP, Me.CopyImageToolStripMenuItem, Me.PrintImageToolStripMenuItem, Me.SnipTSM})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(149, 92)
        '
        'SaveAsBMP
        '
        Me.SaveAsBMP.Name = "SaveAsBMP"
        Me.SaveAsBMP.Size = New System.Drawing.Size(148, 22)
        Me.SaveAsBMP.Text = "Save as BMP"
        '
        'CopyImageToolStripMenuItem
        '
        Me.CopyImageToolStripMenuItem.Name = "CopyImageToolStripMenuItem"
        Me.CopyImageToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyImageToolStripMenuItem.Text = "Copy Image"
        '
        'PrintImageToolStripMenuItem
        '
        Me.PrintImageToolStripMenuItem.Name = "PrintImageToolStripMenuItem"
        Me.PrintImageToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.PrintImageToolStripMenuItem.Text = "Print Image"
        '
        'SnipTSM
        '
        Me.SnipTSM.Name = "SnipTSM"
        Me.SnipTSM.Size = New System.Drawing.Size(148, 22)
        Me.SnipTSM.Text = "Snipping Tool"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'controlPanel
        '
        Me.controlPanel.BackColor = System.Drawing.Color.LightSalmon
        Me.controlPanel.Controls.Add(Me.Button3)
        Me.controlPanel.Controls.Add(Me.Button2)
        Me.controlPanel.Controls.Add(Me.Label9)
        Me.controlPanel.Controls.Add(Me.grZoom)
        Me.controlPanel.Controls.Add(Me.Button1)
        Me.controlPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.controlPanel.Location = New System.Drawing.Point(0, 20)
        Me.controlPanel.Name = "controlPanel"
        Me.controlPanel.Size = New System.Drawing.Size(649, 23)
        Me.controlPanel.TabIndex = 6
        '
        'Button3
        '
        Me.Button3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Location = New System.Drawing.Point(319, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(116, 23)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Default Fore Color"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Bisque
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(435, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(116, 23)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "Default Back Color"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.LightSalmon
        Me.Label9.Location = New System.Drawing.Point(3, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Zoom %:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grZoom
        '
        Me.grZoom.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.grZoom.Location = New System.Drawing.Point(57, 1)
        Me.grZoom.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.grZoom.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.grZoom.Name = "grZoom"
        Me.grZoom.Size = New System.Drawing.Size(43, 20)
        Me.grZoom.TabIndex = 7
        Me.grZoom.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Red
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.White
        Me.Button1.Location = New System.Drawing.Point(551, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(98, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Redraw Graph"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'graphout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Bisque
        Me.ClientSize = New System.Drawing.Size(838, 548)
        Me.Controls.Add(Me.controlPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.gTab)
        Me.Name = "graphout"
        Me.Text = "Form1"
        Me.gTab.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.frameStat.ResumeLayout(False)
        Me.frameStat.PerformLayout()
        Me.frameOC.ResumeLayout(False)
        Me.frameOC.PerformLayout()
        CType(Me.hScrollOC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hscrollOC0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameTrend.ResumeLayout(False)
        Me.frameTrend.PerformLayout()
        CType(Me.hScrollTrendSlope, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hScrollTrendInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameFore.ResumeLayout(False)
        Me.frameFore.PerformLayout()
        CType(Me.hScrollFore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frame3d1.ResumeLayout(False)
        Me.frame3d1.PerformLayout()
        CType(Me.Problem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameAxes.ResumeLayout(False)
        Me.frameAxes.PerformLayout()
        Me.frameLearn.ResumeLayout(False)
        CType(Me.hScrollLearn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.controlPanel.ResumeLayout(False)
        CType(Me.grZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
