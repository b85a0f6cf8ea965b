<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Create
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

    Friend WithEvents picture2 As System.Windows.Forms.Panel
    Friend WithEvents hScrolls1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents crLabels1 As System.Windows.Forms.Label
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents option13 As System.Windows.Forms.RadioButton
    Friend WithEvents option12 As System.Windows.Forms.RadioButton
    Friend WithEvents option11 As System.Windows.Forms.RadioButton
    Friend WithEvents SStab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents rName5 As System.Windows.Forms.RadioButton
    Friend WithEvents rName4 As System.Windows.Forms.RadioButton
    Friend WithEvents rName3 As System.Windows.Forms.RadioButton
    Friend WithEvents rName2 As System.Windows.Forms.RadioButton
    Friend WithEvents rName1 As System.Windows.Forms.RadioButton
    Friend WithEvents rName0 As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cName5 As System.Windows.Forms.RadioButton
    Friend WithEvents Cname4 As System.Windows.Forms.RadioButton
    Friend WithEvents cName3 As System.Windows.Forms.RadioButton
    Friend WithEvents cName2 As System.Windows.Forms.RadioButton
    Friend WithEvents cName1 As System.Windows.Forms.RadioButton
    Friend WithEvents cName0 As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Overview As System.Windows.Forms.TextBox
    Friend WithEvents cancelButtonx As System.Windows.Forms.Button
    Friend WithEvents helpButtonx As System.Windows.Forms.Button
    Friend WithEvents OKbutton As System.Windows.Forms.Button
    Friend WithEvents text11 As System.Windows.Forms.TextBox
    Friend WithEvents text12 As System.Windows.Forms.TextBox
    Friend WithEvents Monthlst1 As System.Windows.Forms.ComboBox
    Friend WithEvents monthLst2 As System.Windows.Forms.ComboBox
    Friend WithEvents picture3 As System.Windows.Forms.Panel
    Friend WithEvents hScrolls2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents crLabels2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancelTitle As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.picture2 = New System.Windows.Forms.Panel()
        Me.hScrolls1 = New System.Windows.Forms.NumericUpDown()
        Me.crLabels1 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.option13 = New System.Windows.Forms.RadioButton()
        Me.option12 = New System.Windows.Forms.RadioButton()
        Me.option11 = New System.Windows.Forms.RadioButton()
        Me.SStab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Monthlst1 = New System.Windows.Forms.ComboBox()
        Me.text11 = New System.Windows.Forms.TextBox()
        Me.rName5 = New System.Windows.Forms.RadioButton()
        Me.rName4 = New System.Windows.Forms.RadioButton()
        Me.rName3 = New System.Windows.Forms.RadioButton()
        Me.rName2 = New System.Windows.Forms.RadioButton()
        Me.rName1 = New System.Windows.Forms.RadioButton()
        Me.rName0 = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.monthLst2 = New System.Windows.Forms.ComboBox()
        Me.text12 = New System.Windows.Forms.TextBox()
        Me.cName5 = New System.Windows.Forms.RadioButton()
        Me.Cname4 = New System.Windows.Forms.RadioButton()
        Me.cName3 = New System.Windows.Forms.RadioButton()
        Me.cName2 = New System.Windows.Forms.RadioButton()
        Me.cName1 = New System.Windows.Forms.RadioButton()
        Me.cName0 = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Overview = New System.Windows.Forms.TextBox()
        Me.cancelButtonx = New System.Windows.Forms.Button()
        Me.helpButtonx = New System.Windows.Forms.Button()
        Me.OKbutton = New System.Windows.Forms.Button()
        Me.picture3 = New System.Windows.Forms.Panel()
        Me.hScrolls2 = New System.Windows.Forms.NumericUpDown()
        Me.crLabels2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancelTitle = New System.Windows.Forms.Button()
        Me.picture2.SuspendLayout()
        CType(Me.hScrolls1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SStab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.picture3.SuspendLayout()
        CType(Me.hScrolls2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "TITLE:"
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(49, 19)
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(253, 20)
        Me.Text3.TabIndex = 1
        Me.Text3.Text = "Enter the problem title here"
        '
        'Command1
        '
        Me.Command1.Location = New System.Drawing.Point(345, 19)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(123, 27)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "Modify default title"
        Me.Command1.UseVisualStyleBackColor = True
        '
        'picture2
        '
        Me.picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picture2.Controls.Add(Me.hScrolls1)
        Me.picture2.Controls.Add(Me.crLabels1)
        Me.picture2.Location = New System.Drawing.Point(22, 60)
        Me.picture2.Name = "picture2"
        Me.picture2.Size = New System.Drawing.Size(279, 39)
        Me.picture2.TabIndex = 9
        '
        'hScrolls1
        '
        Me.hScrolls1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hScrolls1.Location = New System.Drawing.Point(234, 7)
        Me.hScrolls1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.hScrolls1.Name = "hScrolls1"
        Me.hScrolls1.Size = New System.Drawing.Size(38, 22)
        Me.hScrolls1.TabIndex = 10
        Me.hScrolls1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'crLabels1
        '
        Me.crLabels1.AutoSize = True
        Me.crLabels1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.crLabels1.Location = New System.Drawing.Point(16, 11)
        Me.crLabels1.Name = "crLabels1"
        Me.crLabels1.Size = New System.Drawing.Size(137, 16)
        Me.crLabels1.TabIndex = 9
        Me.crLabels1.Text = "Number of constraints"
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.option13)
        Me.Frame1.Controls.Add(Me.option12)
        Me.Frame1.Controls.Add(Me.option11)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.Location = New System.Drawing.Point(22, 179)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(279, 94)
        Me.Frame1.TabIndex = 10
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Frame1"
        '
        'option13
        '
        Me.option13.AutoSize = True
        Me.option13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option13.Location = New System.Drawing.Point(21, 67)
        Me.option13.Name = "option13"
        Me.option13.Size = New System.Drawing.Size(79, 20)
        Me.option13.TabIndex = 2
        Me.option13.TabStop = True
        Me.option13.Tag = "3"
        Me.option13.Text = "Option13"
        Me.option13.UseVisualStyleBackColor = True
        '
        'option12
        '
        Me.option12.AutoSize = True
        Me.option12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option12.Location = New System.Drawing.Point(21, 44)
        Me.option12.Name = "option12"
        Me.option12.Size = New System.Drawing.Size(79, 20)
        Me.option12.TabIndex = 1
        Me.option12.TabStop = True
        Me.option12.Tag = "2"
        Me.option12.Text = "Option12"
        Me.option12.UseVisualStyleBackColor = True
        '
        'option11
        '
        Me.option11.AutoSize = True
        Me.option11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.option11.Location = New System.Drawing.Point(21, 21)
        Me.option11.Name = "option11"
        Me.option11.Size = New System.Drawing.Size(79, 20)
        Me.option11.TabIndex = 0
        Me.option11.TabStop = True
        Me.option11.Tag = "1"
        Me.option11.Text = "Option11"
        Me.option11.UseVisualStyleBackColor = True
        '
        'SStab1
        '
        Me.SStab1.Controls.Add(Me.TabPage1)
        Me.SStab1.Controls.Add(Me.TabPage2)
        Me.SStab1.Controls.Add(Me.TabPage3)
        Me.SStab1.Location = New System.Drawing.Point(345, 60)
        Me.SStab1.Name = "SStab1"
        Me.SStab1.SelectedIndex = 0
        Me.SStab1.Size = New System.Drawing.Size(324, 217)
        Me.SStab1.TabIndex = 11
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.LightSalmon
        Me.TabPage1.Controls.Add(Me.Monthlst1)
        Me.TabPage1.Controls.Add(Me.text11)
        Me.TabPage1.Controls.Add(Me.rName5)
        Me.TabPage1.Controls.Add(Me.rName4)
        Me.TabPage1.Controls.Add(Me.rName3)
        Me.TabPage1.Controls.Add(Me.rName2)
        Me.TabPage1.Controls.Add(Me.rName1)
        Me.TabPage1.Controls.Add(Me.rName0)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(316, 191)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Row Names"
        '
        'Monthlst1
        '
        Me.Monthlst1.FormattingEnabled = True
        Me.Monthlst1.Location = New System.Drawing.Point(78, 128)
        Me.Monthlst1.Name = "Monthlst1"
        Me.Monthlst1.Size = New System.Drawing.Size(169, 21)
        Me.Monthlst1.TabIndex = 16
        Me.Monthlst1.Text = "Select starting month"
        '
        'text11
        '
        Me.text11.Location = New System.Drawing.Point(86, 158)
        Me.text11.Name = "text11"
        Me.text11.Size = New System.Drawing.Size(162, 20)
        Me.text11.TabIndex = 15
        '
        'rName5
        '
        Me.rName5.AutoSize = True
        Me.rName5.Location = New System.Drawing.Point(19, 161)
        Me.rName5.Name = "rName5"
        Me.rName5.Size = New System.Drawing.Size(51, 17)
        Me.rName5.TabIndex = 5
        Me.rName5.TabStop = True
        Me.rName5.Tag = "5"
        Me.rName5.Text = "Other"
        Me.rName5.UseVisualStyleBackColor = True
        '
        'rName4
        '
        Me.rName4.AutoSize = True
        Me.rName4.Location = New System.Drawing.Point(19, 109)
        Me.rName4.Name = "rName4"
        Me.rName4.Size = New System.Drawing.Size(160, 17)
        Me.rName4.TabIndex = 4
        Me.rName4.TabStop = True
        Me.rName4.Tag = "4"
        Me.rName4.Text = "January, February, March, ..."
        Me.rName4.UseVisualStyleBackColor = True
        '
        'rName3
        '
        Me.rName3.AutoSize = True
        Me.rName3.Location = New System.Drawing.Point(19, 86)
        Me.rName3.Name = "rName3"
        Me.rName3.Size = New System.Drawing.Size(94, 17)
        Me.rName3.TabIndex = 3
        Me.rName3.TabStop = True
        Me.rName3.Tag = "3"
        Me.rName3.Text = "1, 2, 3, 4, 5, ..."
        Me.rName3.UseVisualStyleBackColor = True
        '
        'rName2
        '
        Me.rName2.AutoSize = True
        Me.rName2.Location = New System.Drawing.Point(19, 63)
        Me.rName2.Name = "rName2"
        Me.rName2.Size = New System.Drawing.Size(100, 17)
        Me.rName2.TabIndex = 2
        Me.rName2.TabStop = True
        Me.rName2.Tag = "2"
        Me.rName2.Text = "A, B, C, D, E, ..."
        Me.rName2.UseVisualStyleBackColor = True
        '
        'rName1
        '
        Me.rName1.AutoSize = True
        Me.rName1.Location = New System.Drawing.Point(19, 40)
        Me.rName1.Name = "rName1"
        Me.rName1.Size = New System.Drawing.Size(94, 17)
        Me.rName1.TabIndex = 1
        Me.rName1.TabStop = True
        Me.rName1.Tag = "1"
        Me.rName1.Text = "a, b, c, d, e, ..."
        Me.rName1.UseVisualStyleBackColor = True
        '
        'rName0
        '
        Me.rName0.AutoSize = True
        Me.rName0.Location = New System.Drawing.Point(19, 17)
        Me.rName0.Name = "rName0"
        Me.rName0.Size = New System.Drawing.Size(180, 17)
        Me.rName0.TabIndex = 0
        Me.rName0.TabStop = True
        Me.rName0.Tag = "0"
        Me.rName0.Text = "Row strategy 1, row startegy 2 ..."
        Me.rName0.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.LightSalmon
        Me.TabPage2.Controls.Add(Me.monthLst2)
        Me.TabPage2.Controls.Add(Me.text12)
        Me.TabPage2.Controls.Add(Me.cName5)
        Me.TabPage2.Controls.Add(Me.Cname4)
        Me.TabPage2.Controls.Add(Me.cName3)
        Me.TabPage2.Controls.Add(Me.cName2)
        Me.TabPage2.Controls.Add(Me.cName1)
        Me.TabPage2.Controls.Add(Me.cName0)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(316, 191)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Column Names"
        '
        'monthLst2
        '
        Me.monthLst2.FormattingEnabled = True
        Me.monthLst2.Location = New System.Drawing.Point(78, 128)
        Me.monthLst2.Name = "monthLst2"
        Me.monthLst2.Size = New System.Drawing.Size(169, 21)
        Me.monthLst2.TabIndex = 17
        Me.monthLst2.Text = "Select starting month"
        '
        'text12
        '
        Me.text12.Location = New System.Drawing.Point(86, 158)
        Me.text12.Name = "text12"
        Me.text12.Size = New System.Drawing.Size(162, 20)
        Me.text12.TabIndex = 14
        '
        'cName5
        '
        Me.cName5.AutoSize = True
        Me.cName5.Location = New System.Drawing.Point(19, 161)
        Me.cName5.Name = "cName5"
        Me.cName5.Size = New System.Drawing.Size(51, 17)
        Me.cName5.TabIndex = 12
        Me.cName5.Tag = "5"
        Me.cName5.Text = "Other"
        Me.cName5.UseVisualStyleBackColor = True
        '
        'Cname4
        '
        Me.Cname4.AutoSize = True
        Me.Cname4.Location = New System.Drawing.Point(19, 109)
        Me.Cname4.Name = "Cname4"
        Me.Cname4.Size = New System.Drawing.Size(160, 17)
        Me.Cname4.TabIndex = 11
        Me.Cname4.Tag = "4"
        Me.Cname4.Text = "January, February, March, ..."
        Me.Cname4.UseVisualStyleBackColor = True
        '
        'cName3
        '
        Me.cName3.AutoSize = True
        Me.cName3.Location = New System.Drawing.Point(19, 86)
        Me.cName3.Name = "cName3"
        Me.cName3.Size = New System.Drawing.Size(94, 17)
        Me.cName3.TabIndex = 10
        Me.cName3.Tag = "3"
        Me.cName3.Text = "1, 2, 3, 4, 5, ..."
        Me.cName3.UseVisualStyleBackColor = True
        '
        'cName2
        '
        Me.cName2.AutoSize = True
        Me.cName2.Location = New System.Drawing.Point(19, 63)
        Me.cName2.Name = "cName2"
        Me.cName2.Size = New System.Drawing.Size(100, 17)
        Me.cName2.TabIndex = 9
        Me.cName2.Tag = "2"
        Me.cName2.Text = "A, B, C, D, E, ..."
        Me.cName2.UseVisualStyleBackColor = True
        '
        'cName1
        '
        Me.cName1.AutoSize = True
        Me.cName1.Location = New System.Drawing.Point(19, 39)
        Me.cName1.Name = "cName1"
        Me.cName1.Size = New System.Drawing.Size(94, 17)
        Me.cName1.TabIndex = 8
        Me.cName1.Tag = "1"
        Me.cName1.Text = "a, b, c, d, e, ..."
        Me.cName1.UseVisualStyleBackColor = True
        '
        'cName0
        '
        Me.cName0.AutoSize = True
        Me.cName0.Checked = True
        Me.cName0.Location = New System.Drawing.Point(19, 17)
        Me.cName0.Name = "cName0"
        Me.cName0.Size = New System.Drawing.Size(171, 17)
        Me.cName0.TabIndex = 7
        Me.cName0.TabStop = True
        Me.cName0.Tag = "0"
        Me.cName0.Text = "Col strategy 1, Col startegy 2 ..."
        Me.cName0.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightSalmon
        Me.TabPage3.Controls.Add(Me.Overview)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(316, 191)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Overview"
        '
        'Overview
        '
        Me.Overview.Location = New System.Drawing.Point(20, 21)
        Me.Overview.Multiline = True
        Me.Overview.Name = "Overview"
        Me.Overview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Overview.Size = New System.Drawing.Size(275, 157)
        Me.Overview.TabIndex = 0
        '
        'cancelButtonx
        '
        Me.cancelButtonx.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cancelButtonx.Location = New System.Drawing.Point(345, 285)
        Me.cancelButtonx.Name = "cancelButtonx"
        Me.cancelButtonx.Size = New System.Drawing.Size(101, 23)
        Me.cancelButtonx.TabIndex = 12
        Me.cancelButtonx.Text = "Cancel"
        Me.cancelButtonx.UseVisualStyleBackColor = True
        '
        'helpButtonx
        '
        Me.helpButtonx.Location = New System.Drawing.Point(461, 285)
        Me.helpButtonx.Name = "helpButtonx"
        Me.helpButtonx.Size = New System.Drawing.Size(100, 23)
        Me.helpButtonx.TabIndex = 13
        Me.helpButtonx.Text = "Help"
        Me.helpButtonx.UseVisualStyleBackColor = True
        '
        'OKbutton
        '
        Me.OKbutton.Location = New System.Drawing.Point(568, 285)
        Me.OKbutton.Name = "OKbutton"
        Me.OKbutton.Size = New System.Drawing.Size(101, 23)
        Me.OKbutton.TabIndex = 14
        Me.OKbutton.Text = "OK"
        Me.OKbutton.UseVisualStyleBackColor = True
        '
        'picture3
        '
        Me.picture3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picture3.Controls.Add(Me.hScrolls2)
        Me.picture3.Controls.Add(Me.crLabels2)
        Me.picture3.Location = New System.Drawing.Point(22, 99)
        Me.picture3.Name = "picture3"
        Me.picture3.Size = New System.Drawing.Size(279, 39)
        Me.picture3.TabIndex = 15
        '
        'hScrolls2
        '
        Me.hScrolls2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hScrolls2.Location = New System.Drawing.Point(234, 5)
        Me.hScrolls2.Name = "hScrolls2"
        Me.hScrolls2.Size = New System.Drawing.Size(38, 22)
        Me.hScrolls2.TabIndex = 14
        Me.hScrolls2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'crLabels2
        '
        Me.crLabels2.AutoSize = True
        Me.crLabels2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.crLabels2.Location = New System.Drawing.Point(16, 11)
        Me.crLabels2.Name = "crLabels2"
        Me.crLabels2.Size = New System.Drawing.Size(129, 16)
        Me.crLabels2.TabIndex = 13
        Me.crLabels2.Text = "Number of variables"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(19, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(282, 30)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(573, 19)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(101, 27)
        Me.btnOK.TabIndex = 17
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancelTitle
        '
        Me.btnCancelTitle.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelTitle.Location = New System.Drawing.Point(474, 19)
        Me.btnCancelTitle.Name = "btnCancelTitle"
        Me.btnCancelTitle.Size = New System.Drawing.Size(87, 28)
        Me.btnCancelTitle.TabIndex = 18
        Me.btnCancelTitle.Text = "Cancel"
        Me.btnCancelTitle.UseVisualStyleBackColor = True
        '
        'Create
        '
        Me.BackColor = System.Drawing.Color.LightSalmon
        Me.ClientSize = New System.Drawing.Size(686, 320)
        Me.Controls.Add(Me.btnCancelTitle)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picture3)
        Me.Controls.Add(Me.OKbutton)
        Me.Controls.Add(Me.helpButtonx)
        Me.Controls.Add(Me.cancelButtonx)
        Me.Controls.Add(Me.SStab1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.picture2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Label3)
        Me.MinimumSize = New System.Drawing.Size(702, 358)
        Me.Name = "Create"
        Me.Text = "Creating a new data set"
        Me.picture2.ResumeLayout(False)
        Me.picture2.PerformLayout()
        CType(Me.hScrolls1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.SStab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.picture3.ResumeLayout(False)
        Me.picture3.PerformLayout()
        CType(Me.hScrolls2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
End Class
