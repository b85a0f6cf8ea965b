<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class register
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.text11 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.defaultTitle = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.check18 = New System.Windows.Forms.CheckBox()
        Me.check16 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optionSolving4 = New System.Windows.Forms.CheckBox()
        Me.optionSolving3 = New System.Windows.Forms.RadioButton()
        Me.optionSolving2 = New System.Windows.Forms.RadioButton()
        Me.optionSolving0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.check15 = New System.Windows.Forms.CheckBox()
        Me.check14 = New System.Windows.Forms.CheckBox()
        Me.check13 = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PanelDelimeter = New System.Windows.Forms.Panel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.checkKrajewskiMyOMlab = New System.Windows.Forms.CheckBox()
        Me.checkHeizerMyOMlab = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.textbookUsed325 = New System.Windows.Forms.RadioButton()
        Me.textbookUsed324 = New System.Windows.Forms.RadioButton()
        Me.textbookUsed323 = New System.Windows.Forms.RadioButton()
        Me.textbookUsed322 = New System.Windows.Forms.RadioButton()
        Me.textbookUsed321 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PanelDelimeter.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(397, 469)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(389, 443)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Student Information"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Text13)
        Me.Panel4.Location = New System.Drawing.Point(157, 173)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(214, 28)
        Me.Panel4.TabIndex = 7
        '
        'Text13
        '
        Me.Text13.Location = New System.Drawing.Point(13, 4)
        Me.Text13.Name = "Text13"
        Me.Text13.Size = New System.Drawing.Size(188, 20)
        Me.Text13.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Text12)
        Me.Panel3.Location = New System.Drawing.Point(157, 126)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(214, 28)
        Me.Panel3.TabIndex = 6
        '
        'Text12
        '
        Me.Text12.Location = New System.Drawing.Point(13, 4)
        Me.Text12.Name = "Text12"
        Me.Text12.Size = New System.Drawing.Size(188, 20)
        Me.Text12.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.text11)
        Me.Panel2.Location = New System.Drawing.Point(157, 85)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(214, 28)
        Me.Panel2.TabIndex = 5
        '
        'text11
        '
        Me.text11.Location = New System.Drawing.Point(13, 4)
        Me.text11.Name = "text11"
        Me.text11.Size = New System.Drawing.Size(188, 20)
        Me.text11.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Text10)
        Me.Panel1.Location = New System.Drawing.Point(157, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(214, 28)
        Me.Panel1.TabIndex = 4
        '
        'Text10
        '
        Me.Text10.Enabled = False
        Me.Text10.Location = New System.Drawing.Point(11, 7)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(188, 20)
        Me.Text10.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 179)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "University"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(93, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Professor"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Course name/number name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(71, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Student name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(389, 443)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Options"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.defaultTitle)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.check18)
        Me.GroupBox3.Controls.Add(Me.check16)
        Me.GroupBox3.Location = New System.Drawing.Point(24, 286)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(359, 120)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Other"
        '
        'defaultTitle
        '
        Me.defaultTitle.Location = New System.Drawing.Point(140, 19)
        Me.defaultTitle.Name = "defaultTitle"
        Me.defaultTitle.Size = New System.Drawing.Size(187, 20)
        Me.defaultTitle.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Default title for problems"
        '
        'check18
        '
        Me.check18.AutoSize = True
        Me.check18.Location = New System.Drawing.Point(20, 79)
        Me.check18.Name = "check18"
        Me.check18.Size = New System.Drawing.Size(310, 17)
        Me.check18.TabIndex = 3
        Me.check18.Text = "Do not ask if it is okay to close the program at program close"
        Me.check18.UseVisualStyleBackColor = True
        '
        'check16
        '
        Me.check16.AutoSize = True
        Me.check16.Location = New System.Drawing.Point(20, 56)
        Me.check16.Name = "check16"
        Me.check16.Size = New System.Drawing.Size(208, 17)
        Me.check16.TabIndex = 1
        Me.check16.Text = "Solve problems when opening data file"
        Me.check16.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optionSolving4)
        Me.GroupBox2.Controls.Add(Me.optionSolving3)
        Me.GroupBox2.Controls.Add(Me.optionSolving2)
        Me.GroupBox2.Controls.Add(Me.optionSolving0)
        Me.GroupBox2.Location = New System.Drawing.Point(27, 149)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(359, 131)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "After solving"
        '
        'optionSolving4
        '
        Me.optionSolving4.AutoSize = True
        Me.optionSolving4.Location = New System.Drawing.Point(20, 111)
        Me.optionSolving4.Name = "optionSolving4"
        Me.optionSolving4.Size = New System.Drawing.Size(200, 17)
        Me.optionSolving4.TabIndex = 6
        Me.optionSolving4.Text = "Automatically Resize Column Widths "
        Me.optionSolving4.UseVisualStyleBackColor = True
        '
        'optionSolving3
        '
        Me.optionSolving3.AutoSize = True
        Me.optionSolving3.Location = New System.Drawing.Point(20, 65)
        Me.optionSolving3.Name = "optionSolving3"
        Me.optionSolving3.Size = New System.Drawing.Size(147, 17)
        Me.optionSolving3.TabIndex = 4
        Me.optionSolving3.TabStop = True
        Me.optionSolving3.Text = "Open all solution windows"
        Me.optionSolving3.UseVisualStyleBackColor = True
        '
        'optionSolving2
        '
        Me.optionSolving2.AutoSize = True
        Me.optionSolving2.Checked = True
        Me.optionSolving2.Location = New System.Drawing.Point(20, 42)
        Me.optionSolving2.Name = "optionSolving2"
        Me.optionSolving2.Size = New System.Drawing.Size(242, 17)
        Me.optionSolving2.TabIndex = 3
        Me.optionSolving2.TabStop = True
        Me.optionSolving2.Text = "Drop SOLUTIONS menu after solving problem"
        Me.optionSolving2.UseVisualStyleBackColor = True
        '
        'optionSolving0
        '
        Me.optionSolving0.AutoSize = True
        Me.optionSolving0.Location = New System.Drawing.Point(20, 19)
        Me.optionSolving0.Name = "optionSolving0"
        Me.optionSolving0.Size = New System.Drawing.Size(194, 17)
        Me.optionSolving0.TabIndex = 2
        Me.optionSolving0.TabStop = True
        Me.optionSolving0.Text = "Open only the main solution window"
        Me.optionSolving0.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.check15)
        Me.GroupBox1.Controls.Add(Me.check14)
        Me.GroupBox1.Controls.Add(Me.check13)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(359, 124)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Enter/Return Key Behavior"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(20, 47)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(202, 17)
        Me.CheckBox1.TabIndex = 3
        Me.CheckBox1.Text = "Enter/return key goes down, not right"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'check15
        '
        Me.check15.AutoSize = True
        Me.check15.Location = New System.Drawing.Point(20, 93)
        Me.check15.Name = "check15"
        Me.check15.Size = New System.Drawing.Size(253, 17)
        Me.check15.TabIndex = 2
        Me.check15.Text = "Solve automatically after last (bottom, right) entry"
        Me.check15.UseVisualStyleBackColor = True
        '
        'check14
        '
        Me.check14.AutoSize = True
        Me.check14.Location = New System.Drawing.Point(20, 70)
        Me.check14.Name = "check14"
        Me.check14.Size = New System.Drawing.Size(307, 17)
        Me.check14.TabIndex = 1
        Me.check14.Text = "Execute Save as automatically after last (bottom, right) entry"
        Me.check14.UseVisualStyleBackColor = True
        '
        'check13
        '
        Me.check13.AutoSize = True
        Me.check13.Location = New System.Drawing.Point(20, 24)
        Me.check13.Name = "check13"
        Me.check13.Size = New System.Drawing.Size(329, 17)
        Me.check13.TabIndex = 0
        Me.check13.Text = "Enter/return key goes to col 1 (not row label col) after end of line"
        Me.check13.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TabPage3.Controls.Add(Me.PanelDelimeter)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(389, 443)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Textbook"
        '
        'PanelDelimeter
        '
        Me.PanelDelimeter.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelDelimeter.Controls.Add(Me.RadioButton3)
        Me.PanelDelimeter.Controls.Add(Me.RadioButton2)
        Me.PanelDelimeter.Controls.Add(Me.RadioButton1)
        Me.PanelDelimeter.Location = New System.Drawing.Point(15, 267)
        Me.PanelDelimeter.Name = "PanelDelimeter"
        Me.PanelDelimeter.Size = New System.Drawing.Size(353, 84)
        Me.PanelDelimeter.TabIndex = 2
        Me.PanelDelimeter.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(36, 37)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(239, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Use COMMA as delimeter for MyLab copy"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(36, 14)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(261, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Use TAB as delimeter for MyLab copy (default)"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Maroon
        Me.Label7.Location = New System.Drawing.Point(11, 377)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(340, 29)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "NOTE: If you have a custom textbook, look inside at the table of contents to see " & _
            "from which Pearson textbook the book was developed."
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.checkKrajewskiMyOMlab)
        Me.Panel5.Controls.Add(Me.checkHeizerMyOMlab)
        Me.Panel5.Controls.Add(Me.Label6)
        Me.Panel5.Controls.Add(Me.textbookUsed325)
        Me.Panel5.Controls.Add(Me.textbookUsed324)
        Me.Panel5.Controls.Add(Me.textbookUsed323)
        Me.Panel5.Controls.Add(Me.textbookUsed322)
        Me.Panel5.Controls.Add(Me.textbookUsed321)
        Me.Panel5.Location = New System.Drawing.Point(14, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(354, 245)
        Me.Panel5.TabIndex = 0
        '
        'checkKrajewskiMyOMlab
        '
        Me.checkKrajewskiMyOMlab.AutoSize = True
        Me.checkKrajewskiMyOMlab.Location = New System.Drawing.Point(53, 214)
        Me.checkKrajewskiMyOMlab.Name = "checkKrajewskiMyOMlab"
        Me.checkKrajewskiMyOMlab.Size = New System.Drawing.Size(97, 17)
        Me.checkKrajewskiMyOMlab.TabIndex = 7
        Me.checkKrajewskiMyOMlab.Text = "with MyLab"
        Me.checkKrajewskiMyOMlab.UseVisualStyleBackColor = True
        '
        'checkHeizerMyOMlab
        '
        Me.checkHeizerMyOMlab.AutoSize = True
        Me.checkHeizerMyOMlab.Location = New System.Drawing.Point(53, 113)
        Me.checkHeizerMyOMlab.Name = "checkHeizerMyOMlab"
        Me.checkHeizerMyOMlab.Size = New System.Drawing.Size(97, 17)
        Me.checkHeizerMyOMlab.TabIndex = 6
        Me.checkHeizerMyOMlab.Text = "with MyLab"
        Me.checkHeizerMyOMlab.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(37, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(282, 45)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "This includes Production/Operations Management, Management Science, Operations Re" & _
            "search, Quantitative Methods"
        '
        'textbookUsed325
        '
        Me.textbookUsed325.AutoSize = True
        Me.textbookUsed325.Location = New System.Drawing.Point(20, 191)
        Me.textbookUsed325.Name = "textbookUsed325"
        Me.textbookUsed325.Size = New System.Drawing.Size(333, 17)
        Me.textbookUsed325.TabIndex = 4
        Me.textbookUsed325.TabStop = True
        Me.textbookUsed325.Text = "Krajewski/Malhotra/Ritzman's Operations Management Textbook"
        Me.textbookUsed325.UseVisualStyleBackColor = True
        '
        'textbookUsed324
        '
        Me.textbookUsed324.AutoSize = True
        Me.textbookUsed324.Location = New System.Drawing.Point(20, 168)
        Me.textbookUsed324.Name = "textbookUsed324"
        Me.textbookUsed324.Size = New System.Drawing.Size(287, 17)
        Me.textbookUsed324.TabIndex = 3
        Me.textbookUsed324.TabStop = True
        Me.textbookUsed324.Text = "Taylor's Introduction to Management Science Textbook"
        Me.textbookUsed324.UseVisualStyleBackColor = True
        '
        'textbookUsed323
        '
        Me.textbookUsed323.AutoSize = True
        Me.textbookUsed323.Location = New System.Drawing.Point(20, 145)
        Me.textbookUsed323.Name = "textbookUsed323"
        Me.textbookUsed323.Size = New System.Drawing.Size(314, 17)
        Me.textbookUsed323.TabIndex = 2
        Me.textbookUsed323.TabStop = True
        Me.textbookUsed323.Text = "Render/Stair/Hanna/Hale's Quant Analysis for Mgt Textbook"
        Me.textbookUsed323.UseVisualStyleBackColor = True
        '
        'textbookUsed322
        '
        Me.textbookUsed322.AutoSize = True
        Me.textbookUsed322.Location = New System.Drawing.Point(20, 90)
        Me.textbookUsed322.Name = "textbookUsed322"
        Me.textbookUsed322.Size = New System.Drawing.Size(312, 17)
        Me.textbookUsed322.TabIndex = 1
        Me.textbookUsed322.TabStop = True
        Me.textbookUsed322.Text = "Heizer/Render/Munson's Operations Management Textbook"
        Me.textbookUsed322.UseVisualStyleBackColor = True
        '
        'textbookUsed321
        '
        Me.textbookUsed321.AutoSize = True
        Me.textbookUsed321.Location = New System.Drawing.Point(20, 22)
        Me.textbookUsed321.Name = "textbookUsed321"
        Me.textbookUsed321.Size = New System.Drawing.Size(182, 17)
        Me.textbookUsed321.TabIndex = 0
        Me.textbookUsed321.TabStop = True
        Me.textbookUsed321.Text = "Any Decision Sciences Textbook"
        Me.textbookUsed321.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(426, 34)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Okay"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(426, 77)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(36, 60)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(262, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "Use SEMICOLON as delimeter for MyLab copy"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'register
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RosyBrown
        Me.ClientSize = New System.Drawing.Size(523, 517)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "register"
        Me.Text = "Options/Preferences"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.PanelDelimeter.ResumeLayout(False)
        Me.PanelDelimeter.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Text12 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents text11 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents defaultTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents check18 As System.Windows.Forms.CheckBox
    Friend WithEvents check16 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optionSolving3 As System.Windows.Forms.RadioButton
    Friend WithEvents optionSolving2 As System.Windows.Forms.RadioButton
    Friend WithEvents optionSolving0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents check15 As System.Windows.Forms.CheckBox
    Friend WithEvents check14 As System.Windows.Forms.CheckBox
    Friend WithEvents check13 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents checkKrajewskiMyOMlab As System.Windows.Forms.CheckBox
    Friend WithEvents checkHeizerMyOMlab As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents textbookUsed325 As System.Windows.Forms.RadioButton
    Friend WithEvents textbookUsed324 As System.Windows.Forms.RadioButton
    Friend WithEvents textbookUsed323 As System.Windows.Forms.RadioButton
    Friend WithEvents textbookUsed322 As System.Windows.Forms.RadioButton
    Friend WithEvents textbookUsed321 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents optionSolving4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents PanelDelimeter As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
End Class
