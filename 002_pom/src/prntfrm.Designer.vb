<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class prntfrm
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PrintMarginWide = New System.Windows.Forms.RadioButton
        Me.PrintMarginRegular = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.printBW = New System.Windows.Forms.RadioButton
        Me.printColor = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LayoutLandscape = New System.Windows.Forms.RadioButton
        Me.layoutPortrait = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.prFrame4 = New System.Windows.Forms.GroupBox
        Me.infoBtn1 = New System.Windows.Forms.Button
        Me.infoBtn0 = New System.Windows.Forms.Button
        Me.print_info0 = New System.Windows.Forms.CheckBox
        Me.print_info6 = New System.Windows.Forms.CheckBox
        Me.print_info5 = New System.Windows.Forms.CheckBox
        Me.print_info4 = New System.Windows.Forms.CheckBox
        Me.print_info3 = New System.Windows.Forms.CheckBox
        Me.print_info2 = New System.Windows.Forms.CheckBox
        Me.print_info1 = New System.Windows.Forms.CheckBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnQuickprint = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Pray = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.prFrame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(36, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(523, 364)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.PeachPuff
        Me.TabPage1.Controls.Add(Me.Pray)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.prFrame4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(515, 338)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Information and Layout"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 276)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(466, 31)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "NOTE: To print a graph, use the button below or open the graph from the SOLUTIONS" & _
            " menu  and right-click on the graph"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.PrintMarginWide)
        Me.GroupBox4.Controls.Add(Me.PrintMarginRegular)
        Me.GroupBox4.Location = New System.Drawing.Point(291, 188)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(157, 76)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Left/Right Margins"
        '
        'PrintMarginWide
        '
        Me.PrintMarginWide.AutoSize = True
        Me.PrintMarginWide.Location = New System.Drawing.Point(18, 42)
        Me.PrintMarginWide.Name = "PrintMarginWide"
        Me.PrintMarginWide.Size = New System.Drawing.Size(70, 17)
        Me.PrintMarginWide.TabIndex = 1
        Me.PrintMarginWide.Text = "Wide (1"")"
        Me.PrintMarginWide.UseVisualStyleBackColor = True
        '
        'PrintMarginRegular
        '
        Me.PrintMarginRegular.AutoSize = True
        Me.PrintMarginRegular.Checked = True
        Me.PrintMarginRegular.Location = New System.Drawing.Point(18, 19)
        Me.PrintMarginRegular.Name = "PrintMarginRegular"
        Me.PrintMarginRegular.Size = New System.Drawing.Size(85, 17)
        Me.PrintMarginRegular.TabIndex = 0
        Me.PrintMarginRegular.TabStop = True
        Me.PrintMarginRegular.Text = "Regular (.5"")"
        Me.PrintMarginRegular.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.printBW)
        Me.GroupBox3.Controls.Add(Me.printColor)
        Me.GroupBox3.Location = New System.Drawing.Point(291, 98)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(157, 76)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Color"
        '
        'printBW
        '
        Me.printBW.AutoSize = True
        Me.printBW.Location = New System.Drawing.Point(18, 42)
        Me.printBW.Name = "printBW"
        Me.printBW.Size = New System.Drawing.Size(92, 17)
        Me.printBW.TabIndex = 1
        Me.printBW.Text = "Black && White"
        Me.printBW.UseVisualStyleBackColor = True
        '
        'printColor
        '
        Me.printColor.AutoSize = True
        Me.printColor.Checked = True
        Me.printColor.Location = New System.Drawing.Point(18, 19)
        Me.printColor.Name = "printColor"
        Me.printColor.Size = New System.Drawing.Size(49, 17)
        Me.printColor.TabIndex = 0
        Me.printColor.TabStop = True
        Me.printColor.Text = "Color"
        Me.printColor.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LayoutLandscape)
        Me.GroupBox2.Controls.Add(Me.layoutPortrait)
        Me.GroupBox2.Location = New System.Drawing.Point(291, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(157, 76)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Orientation"
        '
        'LayoutLandscape
        '
        Me.LayoutLandscape.AutoSize = True
        Me.LayoutLandscape.Location = New System.Drawing.Point(18, 42)
        Me.LayoutLandscape.Name = "LayoutLandscape"
        Me.LayoutLandscape.Size = New System.Drawing.Size(78, 17)
        Me.LayoutLandscape.TabIndex = 1
        Me.LayoutLandscape.Text = "Landscape"
        Me.LayoutLandscape.UseVisualStyleBackColor = True
        '
        'layoutPortrait
        '
        Me.layoutPortrait.AutoSize = True
        Me.layoutPortrait.Checked = True
        Me.layoutPortrait.Location = New System.Drawing.Point(18, 19)
        Me.layoutPortrait.Name = "layoutPortrait"
        Me.layoutPortrait.Size = New System.Drawing.Size(58, 17)
        Me.layoutPortrait.TabIndex = 0
        Me.layoutPortrait.TabStop = True
        Me.layoutPortrait.Text = "Portrait"
        Me.layoutPortrait.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(521, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 248)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Graphs to Print"
        Me.GroupBox1.Visible = False
        '
        'prFrame4
        '
        Me.prFrame4.Controls.Add(Me.infoBtn1)
        Me.prFrame4.Controls.Add(Me.infoBtn0)
        Me.prFrame4.Controls.Add(Me.print_info0)
        Me.prFrame4.Controls.Add(Me.print_info6)
        Me.prFrame4.Controls.Add(Me.print_info5)
        Me.prFrame4.Controls.Add(Me.print_info4)
        Me.prFrame4.Controls.Add(Me.print_info3)
        Me.prFrame4.Controls.Add(Me.print_info2)
        Me.prFrame4.Controls.Add(Me.print_info1)
        Me.prFrame4.Location = New System.Drawing.Point(28, 16)
        Me.prFrame4.Name = "prFrame4"
        Me.prFrame4.Size = New System.Drawing.Size(222, 248)
        Me.prFrame4.TabIndex = 0
        Me.prFrame4.TabStop = False
        Me.prFrame4.Text = "Information to print"
        '
        'infoBtn1
        '
        Me.infoBtn1.Location = New System.Drawing.Point(129, 204)
        Me.infoBtn1.Name = "infoBtn1"
        Me.infoBtn1.Size = New System.Drawing.Size(87, 27)
        Me.infoBtn1.TabIndex = 9
        Me.infoBtn1.Text = "Clear All"
        Me.infoBtn1.UseVisualStyleBackColor = True
        '
        'infoBtn0
        '
        Me.infoBtn0.Location = New System.Drawing.Point(6, 204)
        Me.infoBtn0.Name = "infoBtn0"
        Me.infoBtn0.Size = New System.Drawing.Size(87, 27)
        Me.infoBtn0.TabIndex = 8
        Me.infoBtn0.Text = "Select All"
        Me.infoBtn0.UseVisualStyleBackColor = True
        '
        'print_info0
        '
        Me.print_info0.AutoSize = True
        Me.print_info0.Location = New System.Drawing.Point(13, 160)
        Me.print_info0.Name = "print_info0"
        Me.print_info0.Size = New System.Drawing.Size(77, 17)
        Me.print_info0.TabIndex = 7
        Me.print_info0.Text = "Annotation"
        Me.print_info0.UseVisualStyleBackColor = True
        '
        'print_info6
        '
        Me.print_info6.AutoSize = True
        Me.print_info6.Location = New System.Drawing.Point(13, 137)
        Me.print_info6.Name = "print_info6"
        Me.print_info6.Size = New System.Drawing.Size(81, 17)
        Me.print_info6.TabIndex = 5
        Me.print_info6.Text = "CheckBox6"
        Me.print_info6.UseVisualStyleBackColor = True
        '
        'print_info5
        '
        Me.print_info5.AutoSize = True
        Me.print_info5.Location = New System.Drawing.Point(13, 114)
        Me.print_info5.Name = "print_info5"
        Me.print_info5.Size = New System.Drawing.Size(81, 17)
        Me.print_info5.TabIndex = 4
        Me.print_info5.Text = "CheckBox5"
        Me.print_info5.UseVisualStyleBackColor = True
        '
        'print_info4
        '
        Me.print_info4.AutoSize = True
        Me.print_info4.Location = New System.Drawing.Point(13, 91)
        Me.print_info4.Name = "print_info4"
        Me.print_info4.Size = New System.Drawing.Size(81, 17)
        Me.print_info4.TabIndex = 3
        Me.print_info4.Text = "CheckBox4"
        Me.print_info4.UseVisualStyleBackColor = True
        '
        'print_info3
        '
        Me.print_info3.AutoSize = True
        Me.print_info3.Location = New System.Drawing.Point(13, 68)
        Me.print_info3.Name = "print_info3"
        Me.print_info3.Size = New System.Drawing.Size(81, 17)
        Me.print_info3.TabIndex = 2
        Me.print_info3.Text = "CheckBox3"
        Me.print_info3.UseVisualStyleBackColor = True
        '
        'print_info2
        '
        Me.print_info2.AutoSize = True
        Me.print_info2.Location = New System.Drawing.Point(13, 45)
        Me.print_info2.Name = "print_info2"
        Me.print_info2.Size = New System.Drawing.Size(81, 17)
        Me.print_info2.TabIndex = 1
        Me.print_info2.Text = "CheckBox2"
        Me.print_info2.UseVisualStyleBackColor = True
        '
        'print_info1
        '
        Me.print_info1.AutoSize = True
        Me.print_info1.Location = New System.Drawing.Point(13, 22)
        Me.print_info1.Name = "print_info1"
        Me.print_info1.Size = New System.Drawing.Size(81, 17)
        Me.print_info1.TabIndex = 0
        Me.print_info1.Text = "CheckBox1"
        Me.print_info1.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(472, 395)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 27)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDone
        '
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnDone.Location = New System.Drawing.Point(472, 444)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(87, 27)
        Me.btnDone.TabIndex = 11
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(36, 395)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(87, 27)
        Me.btnPreview.TabIndex = 12
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(153, 395)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(87, 27)
        Me.btnPrint.TabIndex = 14
        Me.btnPrint.Text = "Print Dialog"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnQuickprint
        '
        Me.btnQuickprint.Location = New System.Drawing.Point(267, 395)
        Me.btnQuickprint.Name = "btnQuickprint"
        Me.btnQuickprint.Size = New System.Drawing.Size(87, 27)
        Me.btnQuickprint.TabIndex = 15
        Me.btnQuickprint.Text = "QuickPrint"
        Me.btnQuickprint.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Location = New System.Drawing.Point(43, 458)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 16
        '
        'Pray
        '
        Me.Pray.Location = New System.Drawing.Point(28, 305)
        Me.Pray.Name = "Pray"
        Me.Pray.Size = New System.Drawing.Size(87, 27)
        Me.Pray.TabIndex = 17
        Me.Pray.Text = "Printgraph"
        Me.Pray.UseVisualStyleBackColor = True
        '
        'prntfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PeachPuff
        Me.ClientSize = New System.Drawing.Size(608, 487)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnQuickprint)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "prntfrm"
        Me.Text = "Print Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.prFrame4.ResumeLayout(False)
        Me.prFrame4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents prFrame4 As System.Windows.Forms.GroupBox
    Friend WithEvents infoBtn1 As System.Windows.Forms.Button
    Friend WithEvents infoBtn0 As System.Windows.Forms.Button
    Friend WithEvents print_info0 As System.Windows.Forms.CheckBox
    Friend WithEvents print_info6 As System.Windows.Forms.CheckBox
    Friend WithEvents print_info5 As System.Windows.Forms.CheckBox
    Friend WithEvents print_info4 As System.Windows.Forms.CheckBox
    Friend WithEvents print_info3 As System.Windows.Forms.CheckBox
    Friend WithEvents print_info2 As System.Windows.Forms.CheckBox
    Friend WithEvents print_info1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PrintMarginWide As System.Windows.Forms.RadioButton
    Friend WithEvents PrintMarginRegular As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents printBW As System.Windows.Forms.RadioButton
    Friend WithEvents printColor As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LayoutLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents layoutPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents btnQuickprint As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Pray As System.Windows.Forms.Button
End Class
