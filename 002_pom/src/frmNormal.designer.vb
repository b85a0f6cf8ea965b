<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNormal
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNormal))
        Me.command_panel = New System.Windows.Forms.Panel()
        Me.Command11 = New System.Windows.Forms.Button()
        Me.command14 = New System.Windows.Forms.Button()
        Me.command12 = New System.Windows.Forms.Button()
        Me.command13 = New System.Windows.Forms.Button()
        Me.command10 = New System.Windows.Forms.Button()
        Me.instruction_panel = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PanelParameters = New System.Windows.Forms.Panel()
        Me.frame3d15 = New System.Windows.Forms.GroupBox()
        Me.Button99 = New System.Windows.Forms.Button()
        Me.Button95 = New System.Windows.Forms.Button()
        Me.Button90 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button05 = New System.Windows.Forms.Button()
        Me.Button01 = New System.Windows.Forms.Button()
        Me.hScroll1 = New System.Windows.Forms.NumericUpDown()
        Me.frame3d14 = New System.Windows.Forms.GroupBox()
        Me.text14 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.label11 = New System.Windows.Forms.Label()
        Me.frame3d13 = New System.Windows.Forms.GroupBox()
        Me.Tail2 = New System.Windows.Forms.RadioButton()
        Me.tail1 = New System.Windows.Forms.RadioButton()
        Me.frame3d12 = New System.Windows.Forms.GroupBox()
        Me.text12 = New System.Windows.Forms.TextBox()
        Me.text11 = New System.Windows.Forms.TextBox()
        Me.text10 = New System.Windows.Forms.TextBox()
        Me.spread1 = New System.Windows.Forms.RadioButton()
        Me.spread0 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.frame3d11 = New System.Windows.Forms.GroupBox()
        Me.Compute0 = New System.Windows.Forms.RadioButton()
        Me.Compute1 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nTable32 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveAsBMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.command_panel.SuspendLayout()
        Me.instruction_panel.SuspendLayout()
        Me.PanelParameters.SuspendLayout()
        Me.frame3d15.SuspendLayout()
        CType(Me.hScroll1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frame3d14.SuspendLayout()
        Me.frame3d13.SuspendLayout()
        Me.frame3d12.SuspendLayout()
        Me.frame3d11.SuspendLayout()
        CType(Me.nTable32, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'command_panel
        '
        Me.command_panel.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.command_panel.Controls.Add(Me.Command11)
        Me.command_panel.Controls.Add(Me.command14)
        Me.command_panel.Controls.Add(Me.command12)
        Me.command_panel.Controls.Add(Me.command13)
        Me.command_panel.Controls.Add(Me.command10)
        Me.command_panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.command_panel.Location = New System.Drawing.Point(0, 0)
        Me.command_panel.Name = "command_panel"
        Me.command_panel.Size = New System.Drawing.Size(581, 56)
        Me.command_panel.TabIndex = 0
        '
        'Command11
        '
        Me.Command11.Location = New System.Drawing.Point(460, 12)
        Me.Command11.Name = "Command11"
        Me.Command11.Size = New System.Drawing.Size(109, 29)
        Me.Command11.TabIndex = 4
        Me.Command11.Text = "&Exit"
        Me.Command11.UseVisualStyleBackColor = True
        '
        'command14
        '
        Me.command14.Location = New System.Drawing.Point(380, 21)
        Me.command14.Name = "command14"
        Me.command14.Size = New System.Drawing.Size(74, 29)
        Me.command14.TabIndex = 3
        Me.command14.Text = "&Print"
        Me.command14.UseVisualStyleBackColor = True
        Me.command14.Visible = False
        '
        'command12
        '
        Me.command12.Location = New System.Drawing.Point(247, 12)
        Me.command12.Name = "command12"
        Me.command12.Size = New System.Drawing.Size(109, 29)
        Me.command12.TabIndex = 2
        Me.command12.Text = "&Help"
        Me.command12.UseVisualStyleBackColor = True
        '
        'command13
        '
        Me.command13.Location = New System.Drawing.Point(132, 12)
        Me.command13.Name = "command13"
        Me.command13.Size = New System.Drawing.Size(109, 29)
        Me.command13.TabIndex = 1
        Me.command13.Text = "&Table"
        Me.command13.UseVisualStyleBackColor = True
        '
        'command10
        '
        Me.command10.Location = New System.Drawing.Point(17, 12)
        Me.command10.Name = "command10"
        Me.command10.Size = New System.Drawing.Size(109, 29)
        Me.command10.TabIndex = 0
        Me.command10.Text = "&Compute"
        Me.command10.UseVisualStyleBackColor = True
        '
        'instruction_panel
        '
        Me.instruction_panel.Controls.Add(Me.Label5)
        Me.instruction_panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.instruction_panel.Location = New System.Drawing.Point(0, 56)
        Me.instruction_panel.Name = "instruction_panel"
        Me.instruction_panel.Size = New System.Drawing.Size(581, 39)
        Me.instruction_panel.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Salmon
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(581, 39)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "This is an instruction label"
        '
        'PanelParameters
        '
        Me.PanelParameters.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.PanelParameters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelParameters.Controls.Add(Me.frame3d15)
        Me.PanelParameters.Controls.Add(Me.frame3d14)
        Me.PanelParameters.Controls.Add(Me.frame3d13)
        Me.PanelParameters.Controls.Add(Me.frame3d12)
        Me.PanelParameters.Controls.Add(Me.frame3d11)
        Me.PanelParameters.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelParameters.Location = New System.Drawing.Point(0, 108)
        Me.PanelParameters.Name = "PanelParameters"
        Me.PanelParameters.Size = New System.Drawing.Size(581, 233)
        Me.PanelParameters.TabIndex = 3
        '
        'frame3d15
        '
        Me.frame3d15.Controls.Add(Me.Button99)
        Me.frame3d15.Controls.Add(Me.Button95)
        Me.frame3d15.Controls.Add(Me.Button90)
        Me.frame3d15.Controls.Add(Me.Button10)
        Me.frame3d15.Controls.Add(Me.Button05)
        Me.frame3d15.Controls.Add(Me.Button01)
        Me.frame3d15.Controls.Add(Me.hScroll1)
        Me.frame3d15.Location = New System.Drawing.Point(191, 124)
        Me.frame3d15.Name = "frame3d15"
        Me.frame3d15.Size = New System.Drawing.Size(377, 84)
        Me.frame3d15.TabIndex = 4
        Me.frame3d15.TabStop = False
        Me.frame3d15.Text = "Probability BETWEEN the two tails"
        '
        'Button99
        '
        Me.Button99.Location = New System.Drawing.Point(321, 60)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(50, 22)
        Me.Button99.TabIndex = 12
        Me.Button99.Text = "99%"
        Me.Button99.UseVisualStyleBackColor = True
        '
        'Button95
        '
        Me.Button95.Location = New System.Drawing.Point(265, 60)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(50, 22)
        Me.Button95.TabIndex = 11
        Me.Button95.Text = "95%"
        Me.Button95.UseVisualStyleBackColor = True
        '
        'Button90
        '
        Me.Button90.Location = New System.Drawing.Point(209, 60)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(50, 22)
        Me.Button90.TabIndex = 10
        Me.Button90.Text = "90%"
        Me.Button90.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(124, 60)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(50, 22)
        Me.Button10.TabIndex = 9
        Me.Button10.Text = "10%"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button05
        '
        Me.Button05.Location = New System.Drawing.Point(68, 60)
        Me.Button05.Name = "Button05"
        Me.Button05.Size = New System.Drawing.Size(50, 22)
        Me.Button05.TabIndex = 8
        Me.Button05.Text = "5%"
        Me.Button05.UseVisualStyleBackColor = True
        '
        'Button01
        '
        Me.Button01.Location = New System.Drawing.Point(12, 60)
        Me.Button01.Name = "Button01"
        Me.Button01.Size = New System.Drawing.Size(50, 22)
        Me.Button01.TabIndex = 7
        Me.Button01.Text = "1%"
        Me.Button01.UseVisualStyleBackColor = True
        '
        'hScroll1
        '
        Me.hScroll1.DecimalPlaces = 2
        Me.hScroll1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.hScroll1.Location = New System.Drawing.Point(145, 34)
        Me.hScroll1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.hScroll1.Name = "hScroll1"
        Me.hScroll1.Size = New System.Drawing.Size(51, 20)
        Me.hScroll1.TabIndex = 0
        Me.hScroll1.Value = New Decimal(New Integer() {95, 0, 0, 131072})
        '
        'frame3d14
        '
        Me.frame3d14.Controls.Add(Me.text14)
        Me.frame3d14.Controls.Add(Me.Text13)
        Me.frame3d14.Controls.Add(Me.label12)
        Me.frame3d14.Controls.Add(Me.label11)
        Me.frame3d14.Enabled = False
        Me.frame3d14.Location = New System.Drawing.Point(16, 124)
        Me.frame3d14.Name = "frame3d14"
        Me.frame3d14.Size = New System.Drawing.Size(169, 84)
        Me.frame3d14.TabIndex = 3
        Me.frame3d14.TabStop = False
        Me.frame3d14.Text = "Value(s)"
        '
        'text14
        '
        Me.text14.Enabled = False
        Me.text14.Location = New System.Drawing.Point(59, 50)
        Me.text14.Name = "text14"
        Me.text14.Size = New System.Drawing.Size(76, 20)
        Me.text14.TabIndex = 5
        '
        'Text13
        '
        Me.Text13.Enabled = False
        Me.Text13.Location = New System.Drawing.Point(59, 21)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(76, 20)
        Me.Text13.TabIndex = 4
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(11, 53)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(35, 13)
        Me.label12.TabIndex = 1
        Me.label12.Text = "Right:"
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.Location = New System.Drawing.Point(11, 24)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(28, 13)
        Me.label11.TabIndex = 0
        Me.label11.Text = "Left:"
        '
        'frame3d13
        '
        Me.frame3d13.Controls.Add(Me.Tail2)
        Me.frame3d13.Controls.Add(Me.tail1)
        Me.frame3d13.Location = New System.Drawing.Point(427, 28)
        Me.frame3d13.Name = "frame3d13"
        Me.frame3d13.Size = New System.Drawing.Size(141, 90)
        Me.frame3d13.TabIndex = 2
        Me.frame3d13.TabStop = False
        Me.frame3d13.Text = "Tail"
        '
        'Tail2
        '
        Me.Tail2.AutoSize = True
        Me.Tail2.Checked = True
        Me.Tail2.Location = New System.Drawing.Point(12, 47)
        Me.Tail2.Name = "Tail2"
        Me.Tail2.Size = New System.Drawing.Size(74, 17)
        Me.Tail2.TabIndex = 1
        Me.Tail2.TabStop = True
        Me.Tail2.Text = "Two tailed"
        Me.Tail2.UseVisualStyleBackColor = True
        '
        'tail1
        '
        Me.tail1.AutoSize = True
        Me.tail1.Location = New System.Drawing.Point(12, 19)
        Me.tail1.Name = "tail1"
        Me.tail1.Size = New System.Drawing.Size(73, 17)
        Me.tail1.TabIndex = 0
        Me.tail1.Text = "One tailed"
        Me.tail1.UseVisualStyleBackColor = True
        '
        'frame3d12
        '
        Me.frame3d12.Controls.Add(Me.text12)
        Me.frame3d12.Controls.Add(Me.text11)
        Me.frame3d12.Controls.Add(Me.text10)
        Me.frame3d12.Controls.Add(Me.spread1)
        Me.frame3d12.Controls.Add(Me.spread0)
        Me.frame3d12.Controls.Add(Me.Label1)
        Me.frame3d12.Location = New System.Drawing.Point(191, 28)
        Me.frame3d12.Name = "frame3d12"
        Me.frame3d12.Size = New System.Drawing.Size(230, 90)
        Me.frame3d12.TabIndex = 1
        Me.frame3d12.TabStop = False
        Me.frame3d12.Text = "Parameters"
        '
        'text12
        '
        Me.text12.Location = New System.Drawing.Point(145, 61)
        Me.text12.Name = "text12"
        Me.text12.Size = New System.Drawing.Size(76, 20)
        Me.text12.TabIndex = 5
        Me.text12.Text = "1"
        '
        'text11
        '
        Me.text11.Location = New System.Drawing.Point(145, 38)
        Me.text11.Name = "text11"
        Me.text11.Size = New System.Drawing.Size(76, 20)
        Me.text11.TabIndex = 4
        Me.text11.Text = "1"
        '
        'text10
        '
        Me.text10.Location = New System.Drawing.Point(62, 16)
        Me.text10.Name = "text10"
        Me.text10.Size = New System.Drawing.Size(76, 20)
        Me.text10.TabIndex = 3
        Me.text10.Text = "0"
        '
        'spread1
        '
        Me.spread1.Location = New System.Drawing.Point(12, 61)
        Me.spread1.Name = "spread1"
        Me.spread1.Size = New System.Drawing.Size(127, 17)
        Me.spread1.TabIndex = 2
        Me.spread1.Text = "Variance"
        Me.spread1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.spread1.UseVisualStyleBackColor = True
        '
        'spread0
        '
        Me.spread0.Checked = True
        Me.spread0.Location = New System.Drawing.Point(12, 38)
        Me.spread0.Name = "spread0"
        Me.spread0.Size = New System.Drawing.Size(127, 17)
        Me.spread0.TabIndex = 1
        Me.spread0.TabStop = True
        Me.spread0.Text = "Standard deviation"
        Me.spread0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.spread0.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Mean"
        '
        'frame3d11
        '
        Me.frame3d11.Controls.Add(Me.Compute0)
        Me.frame3d11.Controls.Add(Me.Compute1)
        Me.frame3d11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.frame3d11.Location = New System.Drawing.Point(16, 28)
        Me.frame3d11.Name = "frame3d11"
        Me.frame3d11.Size = New System.Drawing.Size(169, 90)
        Me.frame3d11.TabIndex = 0
        Me.frame3d11.TabStop = False
        Me.frame3d11.Text = "Compute"
        '
        'Compute0
        '
        Me.Compute0.AutoSize = True
        Me.Compute0.Location = New System.Drawing.Point(18, 44)
        Me.Compute0.Name = "Compute0"
        Me.Compute0.Size = New System.Drawing.Size(131, 17)
        Me.Compute0.TabIndex = 1
        Me.Compute0.Text = "Probability given value"
        Me.Compute0.UseVisualStyleBackColor = True
        '
        'Compute1
        '
        Me.Compute1.AutoSize = True
        Me.Compute1.Checked = True
        Me.Compute1.Location = New System.Drawing.Point(18, 21)
        Me.Compute1.Name = "Compute1"
        Me.Compute1.Size = New System.Drawing.Size(142, 17)
        Me.Compute1.TabIndex = 0
        Me.Compute1.TabStop = True
        Me.Compute1.Text = "Value(s) given probability"
        Me.Compute1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Wheat
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'nTable32
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.nTable32.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.nTable32.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.nTable32.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.nTable32.Dock = System.Windows.Forms.DockStyle.Top
        Me.nTable32.Location = New System.Drawing.Point(0, 341)
        Me.nTable32.Name = "nTable32"
        Me.nTable32.RowHeadersVisible = False
        Me.nTable32.Size = New System.Drawing.Size(581, 112)
        Me.nTable32.TabIndex = 5
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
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
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsBMP, Me.CopyTSM, Me.PrintTSM})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(141, 70)
        '
        'SaveAsBMP
        '
        Me.SaveAsBMP.Name = "SaveAsBMP"
        Me.SaveAsBMP.Size = New System.Drawing.Size(140, 22)
        Me.SaveAsBMP.Text = "Save as BMP"
        '
        'CopyTSM
        '
        Me.CopyTSM.Name = "CopyTSM"
        Me.CopyTSM.Size = New System.Drawing.Size(140, 22)
        Me.CopyTSM.Text = "Copy Image"
        '
        'PrintTSM
        '
        Me.PrintTSM.Name = "PrintTSM"
        Me.PrintTSM.Size = New System.Drawing.Size(140, 22)
        Me.PrintTSM.Text = "Print Image"
        '
        'frmNormal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(581, 327)
        Me.Controls.Add(Me.nTable32)
        Me.Controls.Add(Me.PanelParameters)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.instruction_panel)
        Me.Controls.Add(Me.command_panel)
        Me.Name = "frmNormal"
        Me.Text = "Normal Distribution Calculator"
        Me.command_panel.ResumeLayout(False)
        Me.instruction_panel.ResumeLayout(False)
        Me.PanelParameters.ResumeLayout(False)
        Me.frame3d15.ResumeLayout(False)
        CType(Me.hScroll1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frame3d14.ResumeLayout(False)
        Me.frame3d14.PerformLayout()
        Me.frame3d13.ResumeLayout(False)
        Me.frame3d13.PerformLayout()
        Me.frame3d12.ResumeLayout(False)
        Me.frame3d12.PerformLayout()
        Me.frame3d11.ResumeLayout(False)
        Me.frame3d11.PerformLayout()
        CType(Me.nTable32, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents command_panel As System.Windows.Forms.Panel
    Friend WithEvents command10 As System.Windows.Forms.Button
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents command14 As System.Windows.Forms.Button
    Friend WithEvents command12 As System.Windows.Forms.Button
    Friend WithEvents command13 As System.Windows.Forms.Button
    Friend WithEvents instruction_panel As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PanelParameters As System.Windows.Forms.Panel
    Friend WithEvents frame3d15 As System.Windows.Forms.GroupBox
    Friend WithEvents frame3d14 As System.Windows.Forms.GroupBox
    Friend WithEvents frame3d13 As System.Windows.Forms.GroupBox
    Friend WithEvents frame3d12 As System.Windows.Forms.GroupBox
    Friend WithEvents frame3d11 As System.Windows.Forms.GroupBox
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents Tail2 As System.Windows.Forms.RadioButton
    Friend WithEvents tail1 As System.Windows.Forms.RadioButton
    Friend WithEvents text12 As System.Windows.Forms.TextBox
    Friend WithEvents text11 As System.Windows.Forms.TextBox
    Friend WithEvents text10 As System.Windows.Forms.TextBox
    Friend WithEvents spread1 As System.Windows.Forms.RadioButton
    Friend WithEvents spread0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Compute0 As System.Windows.Forms.RadioButton
    Friend WithEvents Compute1 As System.Windows.Forms.RadioButton
    Friend WithEvents hScroll1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents text14 As System.Windows.Forms.TextBox
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nTable32 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveAsBMP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button99 As System.Windows.Forms.Button
    Friend WithEvents Button95 As System.Windows.Forms.Button
    Friend WithEvents Button90 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button05 As System.Windows.Forms.Button
    Friend WithEvents Button01 As System.Windows.Forms.Button

End Class
