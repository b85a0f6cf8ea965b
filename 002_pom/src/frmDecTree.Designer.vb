<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDecTree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDecTree))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DollarCheck = New System.Windows.Forms.CheckBox()
        Me.frame2 = New System.Windows.Forms.GroupBox()
        Me.txtBranchName = New System.Windows.Forms.TextBox()
        Me.txtProfit = New System.Windows.Forms.TextBox()
        Me.txtProb = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblProb = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelSubTree = New System.Windows.Forms.Label()
        Me.cmdCopySubtree = New System.Windows.Forms.Button()
        Me.cmdRemoveBranch = New System.Windows.Forms.Button()
        Me.cmdDecision = New System.Windows.Forms.Button()
        Me.cmdAddBranches = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.scrollNumToAdd = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.scrollNode = New System.Windows.Forms.NumericUpDown()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SaveAsBMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.grDecZoom = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.frame2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.scrollNumToAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.scrollNode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.grDecZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSalmon
        Me.Panel1.Controls.Add(Me.DollarCheck)
        Me.Panel1.Controls.Add(Me.frame2)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(424, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(178, 520)
        Me.Panel1.TabIndex = 0
        '
        'DollarCheck
        '
        Me.DollarCheck.AutoSize = True
        Me.DollarCheck.Location = New System.Drawing.Point(13, 447)
        Me.DollarCheck.Name = "DollarCheck"
        Me.DollarCheck.Size = New System.Drawing.Size(150, 17)
        Me.DollarCheck.TabIndex = 3
        Me.DollarCheck.Text = "Display $ signs on the tree"
        Me.DollarCheck.UseVisualStyleBackColor = True
        '
        'frame2
        '
        Me.frame2.BackColor = System.Drawing.Color.LightSalmon
        Me.frame2.Controls.Add(Me.txtBranchName)
        Me.frame2.Controls.Add(Me.txtProfit)
        Me.frame2.Controls.Add(Me.txtProb)
        Me.frame2.Controls.Add(Me.Label5)
        Me.frame2.Controls.Add(Me.lblProb)
        Me.frame2.Controls.Add(Me.Label6)
        Me.frame2.Dock = System.Windows.Forms.DockStyle.Top
        Me.frame2.Location = New System.Drawing.Point(0, 302)
        Me.frame2.Name = "frame2"
        Me.frame2.Size = New System.Drawing.Size(178, 139)
        Me.frame2.TabIndex = 2
        Me.frame2.TabStop = False
        Me.frame2.Text = "Data for Associated Branch"
        '
        'txtBranchName
        '
        Me.txtBranchName.Location = New System.Drawing.Point(79, 29)
        Me.txtBranchName.Name = "txtBranchName"
        Me.txtBranchName.Size = New System.Drawing.Size(87, 20)
        Me.txtBranchName.TabIndex = 6
        '
        'txtProfit
        '
        Me.txtProfit.Location = New System.Drawing.Point(79, 94)
        Me.txtProfit.Name = "txtProfit"
        Me.txtProfit.Size = New System.Drawing.Size(87, 20)
        Me.txtProfit.TabIndex = 5
        '
        'txtProb
        '
        Me.txtProb.Location = New System.Drawing.Point(80, 64)
        Me.txtProb.Name = "txtProb"
        Me.txtProb.Size = New System.Drawing.Size(87, 20)
        Me.txtProb.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label5.Location = New System.Drawing.Point(14, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Profit/Cost"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProb
        '
        Me.lblProb.Location = New System.Drawing.Point(10, 64)
        Me.lblProb.Name = "lblProb"
        Me.lblProb.Size = New System.Drawing.Size(64, 13)
        Me.lblProb.TabIndex = 1
        Me.lblProb.Text = "Probability"
        Me.lblProb.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 29)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Name"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.LightSalmon
        Me.GroupBox2.Controls.Add(Me.LabelSubTree)
        Me.GroupBox2.Controls.Add(Me.cmdCopySubtree)
        Me.GroupBox2.Controls.Add(Me.cmdRemoveBranch)
        Me.GroupBox2.Controls.Add(Me.cmdDecision)
        Me.GroupBox2.Controls.Add(Me.cmdAddBranches)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.scrollNumToAdd)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 69)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(178, 233)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Actions"
        '
        'LabelSubTree
        '
        Me.LabelSubTree.AutoSize = True
        Me.LabelSubTree.Location = New System.Drawing.Point(24, 202)
        Me.LabelSubTree.Name = "LabelSubTree"
        Me.LabelSubTree.Size = New System.Drawing.Size(39, 13)
        Me.LabelSubTree.TabIndex = 7
        Me.LabelSubTree.Text = "Label2"
        '
        'cmdCopySubtree
        '
        Me.cmdCopySubtree.Location = New System.Drawing.Point(17, 158)
        Me.cmdCopySubtree.Name = "cmdCopySubtree"
        Me.cmdCopySubtree.Size = New System.Drawing.Size(149, 29)
        Me.cmdCopySubtree.TabIndex = 6
        Me.cmdCopySubtree.Text = "Copy subtree"
        Me.cmdCopySubtree.UseVisualStyleBackColor = True
        '
        'cmdRemoveBranch
        '
        Me.cmdRemoveBranch.Enabled = False
        Me.cmdRemoveBranch.Location = New System.Drawing.Point(17, 123)
        Me.cmdRemoveBranch.Name = "cmdRemoveBranch"
        Me.cmdRemoveBranch.Size = New System.Drawing.Size(149, 29)
        Me.cmdRemoveBranch.TabIndex = 5
        Me.cmdRemoveBranch.Text = "Remove branch"
        Me.cmdRemoveBranch.UseVisualStyleBackColor = True
        '
        'cmdDecision
        '
        Me.cmdDecision.Location = New System.Drawing.Point(17, 88)
        Me.cmdDecision.Name = "cmdDecision"
        Me.cmdDecision.Size = New System.Drawing.Size(149, 29)
        Me.cmdDecision.TabIndex = 4
        Me.cmdDecision.Text = "Change to event node"
        Me.cmdDecision.UseVisualStyleBackColor = True
        '
        'cmdAddBranches
        '
        Me.cmdAddBranches.Location = New System.Drawing.Point(17, 53)
        Me.cmdAddBranches.Name = "cmdAddBranches"
        Me.cmdAddBranches.Size = New System.Drawing.Size(149, 29)
        Me.cmdAddBranches.TabIndex = 3
        Me.cmdAddBranches.Text = "Add n branches"
        Me.cmdAddBranches.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Number of branches"
        '
        'scrollNumToAdd
        '
        Me.scrollNumToAdd.Location = New System.Drawing.Point(119, 18)
        Me.scrollNumToAdd.Name = "scrollNumToAdd"
        Me.scrollNumToAdd.Size = New System.Drawing.Size(48, 20)
        Me.scrollNumToAdd.TabIndex = 1
        Me.scrollNumToAdd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.scrollNumToAdd.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightSalmon
        Me.GroupBox1.Controls.Add(Me.scrollNode)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 69)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selected Node"
        '
        'scrollNode
        '
        Me.scrollNode.Location = New System.Drawing.Point(37, 31)
        Me.scrollNode.Name = "scrollNode"
        Me.scrollNode.Size = New System.Drawing.Size(69, 20)
        Me.scrollNode.TabIndex = 0
        Me.scrollNode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'PrintDocument1
        '
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveAsBMP, Me.Copy, Me.Print})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(141, 70)
        '
        'SaveAsBMP
        '
        Me.SaveAsBMP.Name = "SaveAsBMP"
        Me.SaveAsBMP.Size = New System.Drawing.Size(140, 22)
        Me.SaveAsBMP.Text = "Save as BMP"
        '
        'Copy
        '
        Me.Copy.Name = "Copy"
        Me.Copy.Size = New System.Drawing.Size(140, 22)
        Me.Copy.Text = "Copy Image"
        '
        'Print
        '
        Me.Print.Name = "Print"
        Me.Print.Size = New System.Drawing.Size(140, 22)
        Me.Print.Text = "Print Image"
        '
        'grDecZoom
        '
        Me.grDecZoom.Location = New System.Drawing.Point(57, 2)
        Me.grDecZoom.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.grDecZoom.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.grDecZoom.Name = "grDecZoom"
        Me.grDecZoom.Size = New System.Drawing.Size(47, 20)
        Me.grDecZoom.TabIndex = 1
        Me.grDecZoom.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Zoom %"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(110, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 21)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Redraw"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmDecTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Bisque
        Me.ClientSize = New System.Drawing.Size(602, 520)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grDecZoom)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmDecTree"
        Me.Text = "DecTreeCalculator"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.frame2.ResumeLayout(False)
        Me.frame2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.scrollNumToAdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.scrollNode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.grDecZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSubTree As System.Windows.Forms.Label
    Friend WithEvents cmdCopySubtree As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveBranch As System.Windows.Forms.Button
    Friend WithEvents cmdDecision As System.Windows.Forms.Button
    Friend WithEvents cmdAddBranches As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents scrollNumToAdd As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents scrollNode As System.Windows.Forms.NumericUpDown
    Friend WithEvents DollarCheck As System.Windows.Forms.CheckBox
    Friend WithEvents txtProfit As System.Windows.Forms.TextBox
    Friend WithEvents txtProb As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblProb As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveAsBMP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtBranchName As System.Windows.Forms.TextBox
    Friend WithEvents grDecZoom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
