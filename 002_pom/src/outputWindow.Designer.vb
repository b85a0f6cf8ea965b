<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class outputWindow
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
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(outputWindow))
        Me.Problem = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyCurrentCellTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySelectTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.copyTableTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditDataTSM2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.text1 = New System.Windows.Forms.TextBox()
        CType(Me.Problem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Problem
        '
        Me.Problem.AllowUserToAddRows = False
        Me.Problem.AllowUserToDeleteRows = False
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Problem.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle18
        Me.Problem.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.Problem.BackgroundColor = System.Drawing.Color.LightYellow
        Me.Problem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Problem.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.Problem.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.Problem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Problem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4})
        Me.Problem.Dock = System.Windows.Forms.DockStyle.Top
        Me.Problem.Location = New System.Drawing.Point(0, 16)
        Me.Problem.Name = "Problem"
        Me.Problem.ReadOnly = True
        Me.Problem.RowHeadersVisible = False
        Me.Problem.Size = New System.Drawing.Size(176, 119)
        Me.Problem.TabIndex = 1
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Items.AddRange(New Object() {"<=", "=", ">="})
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyCurrentCellTSM, Me.CopySelectTSM, Me.copyTableTSM, Me.ToolStripSeparator1, Me.EditDataTSM2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(205, 98)
        '
        'CopyCurrentCellTSM
        '
        Me.CopyCurrentCellTSM.Name = "CopyCurrentCellTSM"
        Me.CopyCurrentCellTSM.Size = New System.Drawing.Size(204, 22)
        Me.CopyCurrentCellTSM.Text = "Copy Current Cell"
        '
        'CopySelectTSM
        '
        Me.CopySelectTSM.Name = "CopySelectTSM"
        Me.CopySelectTSM.Size = New System.Drawing.Size(204, 22)
        Me.CopySelectTSM.Text = "Copy Selected Cells"
        '
        'copyTableTSM
        '
        Me.copyTableTSM.Name = "copyTableTSM"
        Me.copyTableTSM.Size = New System.Drawing.Size(204, 22)
        Me.copyTableTSM.Text = "Copy Table with Headers"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'EditDataTSM2
        '
        Me.EditDataTSM2.Image = CType(resources.GetObject("EditDataTSM2.Image"), System.Drawing.Image)
        Me.EditDataTSM2.Name = "EditDataTSM2"
        Me.EditDataTSM2.Size = New System.Drawing.Size(204, 22)
        Me.EditDataTSM2.Text = "Edit Data"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightYellow
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 135)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 45)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Label1"
        Me.Label1.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(101, 16)
        Me.lblTitle.TabIndex = 3
        Me.lblTitle.Text = "Problem Title"
        '
        'text1
        '
        Me.text1.Dock = System.Windows.Forms.DockStyle.Top
        Me.text1.Location = New System.Drawing.Point(0, 180)
        Me.text1.Name = "text1"
        Me.text1.Size = New System.Drawing.Size(176, 20)
        Me.text1.TabIndex = 4
        Me.text1.Visible = False
        '
        'outputWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(176, 62)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.text1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Problem)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "outputWindow"
        Me.Text = "Main Output Window"
        CType(Me.Problem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Problem As System.Windows.Forms.DataGridView
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents copyTableTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditDataTSM2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents CopyCurrentCellTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents text1 As System.Windows.Forms.TextBox
End Class
