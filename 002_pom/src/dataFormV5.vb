Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form

    Dim selectit As Integer
    ''' <summary>
    ''' Declared with no type, so it holds an Object and starts as Nothing until code assigns it.
    ''' </summary>
    Dim lastkey_pressed
    ''' <summary>
    ''' Both indexes start at 0, which is also the first row or column of the grid, so 0 by itself
    ''' does not show that no cell has been recorded.
    ''' </summary>
    Dim currentrow As Int32
    Dim currentcol As Int32
    Dim clickOnTitle As Boolean
    Dim iWasHere As Boolean
    ''' <summary>
    ''' Public, so code outside this form can read or reset it; it starts False for each new form.
    ''' </summary>
    Public cellhasbeenmodified As Boolean
    ''' <summary>
    ''' Starts False for each new form and is reset only by code that assigns it.
    ''' </summary>
    Dim MRPdataEntryError As Boolean

    ''' <summary>
    ''' InitializeComponent must run first; every control field stays Nothing until it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the component list throws.
        Try
            ' Only on an explicit Dispose call; ContextMenuStrip1 and ToolTip1 live in this
            ' container, while controls are disposed by the base form.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dataFormV5))
        Me.Problem = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.copyTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.copyTableTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.myOMlabPasteTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.insertRowTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.deleteRowTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertColumnTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.deleteColTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SolveTSM2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChangeTitleTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Problem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Problem
        '
        Me.Problem.AllowUserToAddRows = False
        Me.Problem.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Problem.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.Problem.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.Problem.BackgroundColor = System.Drawing.Color.Cornsilk
        Me.Problem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Problem.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.Problem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Problem.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4})
        Me.Problem.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Problem.Dock = System.Windows.Forms.DockStyle.Top
        Me.Problem.Location = New System.Drawing.Point(0, 16)
        Me.Problem.Name = "Problem"
        Me.Problem.RowHeadersVisible = False
        Me.Problem.Size = New System.Drawing.Size(330, 446)
        Me.Problem.TabIndex = 1
        Me.Problem.Tag = "data"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Items.AddRange(New Object() {"<=", "=", ">="})
        Me.Column4.Name = "Column4"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.copyTSM, Me.copyTableTSM, Me.PasteTSM, Me.ToolStripSeparator1, Me.myOMlabPasteTSM, Me.ToolStripSeparator2, Me.insertRowTSM, Me.deleteRowTSM, Me.ToolStripSeparator3, Me.InsertColumnTSM, Me.deleteColTSM, Me.ToolStripSeparator5, Me.SelectAllTSM, Me.ToolStripSeparator4, Me.SolveTSM2, Me.ToolStripSeparator6, Me.ChangeTitleTSM})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(205, 282)
        '
        'copyTSM
        '
        Me.copyTSM.Name = "copyTSM"
        Me.copyTSM.Size = New System.Drawing.Size(204, 22)
        Me.copyTSM.Text = "Copy"
        '
        'copyTableTSM
        '
        Me.copyTableTSM.Name = "copyTableTSM"
        Me.copyTableTSM.Size = New System.Drawing.Size(204, 22)
        Me.copyTableTSM.Text = "Copy Table with Headers"
        '
        'PasteTSM
        '
        Me.PasteTSM.Name = "PasteTSM"
        Me.PasteTSM.Size = New System.Drawing.Size(204, 22)
        Me.PasteTSM.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'myOMlabPasteTSM
        '
        Me.myOMlabPasteTSM.Image = CType(resources.GetObject("myOMlabPasteTSM.Image"), System.Drawing.Image)
        Me.myOMlabPasteTSM.Name = "myOMlabPasteTSM"
        Me.myOMlabPasteTSM.Size = New System.Drawing.Size(204, 22)
        Me.myOMlabPasteTSM.Text = "Paste from MyLab"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'insertRowTSM
        '
        Me.insertRowTSM.Name = "insertRowTSM"
        Me.insertRowTSM.Size = New System.Drawing.Size(204, 22)
        Me.insertRowTSM.Text = "Insert row(s)"
        '
        'deleteRowTSM
        '
        Me.deleteRowTSM.Name = "deleteRowTSM"
        Me.deleteRowTSM.Size = New System.Drawing.Size(204, 22)
        Me.deleteRowTSM.Text = "Delete row(s)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        'InsertColumnTSM
        '
        Me.InsertColumnTSM.Name = "InsertColumnTSM"
        Me.InsertColumnTSM.Size = New System.Drawing.Size(204, 22)
        Me.InsertColumnTSM.Text = "Insert Column(s)"
        '
        'deleteColTSM
        '
        Me.deleteColTSM.Name = "deleteColTSM"
        Me.deleteColTSM.Size = New System.Drawing.Size(204, 22)
        Me.deleteColTSM.Text = "Delete Column(s)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'SelectAllTSM
        '
        Me.SelectAllTSM.Name = "SelectAllTSM"
        Me.SelectAllTSM.Size = New System.Drawing.Size(204, 22)
        Me.SelectAllTSM.Text = "Select All Cells"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(201, 6)
        '
        'SolveTSM2
        '
        Me.SolveTSM2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SolveTSM2.Image = CType(resources.GetObject("SolveTSM2.Image"), System.Drawing.Image)
        Me.SolveTSM2.Name = "SolveTSM2"
        Me.SolveTSM2.Size = New System.Drawing.Size(204, 22)
        Me.SolveTSM2.Text = "&Solve"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(201, 6)
        '
        'ChangeTitleTSM
        '
        Me.ChangeTitleTSM.Name = "ChangeTitleTSM"
        Me.ChangeTitleTSM.Size = New System.Drawing.Size(204, 22)
        Me.ChangeTitleTSM.Text = "Change Title"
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
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Problem Title"
        Me.ToolTip1.SetToolTip(Me.lblTitle, "Double click on the title to change it or use the FORMAT menu")
        '
        'ComboBox1
        '
        Me.ComboBox1.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.Color.Crimson
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"<=", "=", ">="})
        Me.ComboBox1.Location = New System.Drawing.Point(91, 119)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(103, 24)
        Me.ComboBox1.TabIndex = 3
        Me.ComboBox1.Visible = False
        '
        'dataFormV5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 333)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Problem)
        Me.Controls.Add(Me.lblTitle)
        Me.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.Name = "dataFormV5"
        Me.Text = "dataFormV51"
        CType(Me.Problem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Users cannot add or delete rows directly, so row count changes only through code.
    ''' </summary>
    Friend WithEvents Problem As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' The only design-time column; it offers the constraint signs &lt;=, = and &gt;=.
    ''' </summary>
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    ''' <summary>
    ''' Attached to both the Problem grid and the form itself, so right-clicking either one opens
    ''' the same menu.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Its icon is loaded from the form's resource file under the key "myOMlabPasteTSM.Image", so
    ''' renaming the item needs a matching resource key.
    ''' </summary>
    Friend WithEvents myOMlabPasteTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents copyTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents insertRowTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents deleteRowTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertColumnTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents deleteColTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The text "&amp;Solve" makes S its access key while the menu is open; its icon comes from the
    ''' resource key "SolveTSM2.Image".
    ''' </summary>
    Friend WithEvents SolveTSM2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Added to Controls after Problem, so it is docked first and sits above the grid, which starts
    ''' at y = 16, the label's height.
    ''' </summary>
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    ''' <summary>
    ''' Starts hidden and lists the same three signs as Column4; the two lists are separate, so
    ''' editing one leaves the other unchanged.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents copyTableTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangeTitleTSM As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Its double-click hint is registered for lblTitle alone.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
