Partial Class results
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(results))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("POM: Create New File")
        Me.extraDataPanel = New System.Windows.Forms.Panel()
        Me.Frames9 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cycletext4 = New System.Windows.Forms.TextBox()
        Me.frames8 = New System.Windows.Forms.GroupBox()
        Me.cycletext0 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cycletext3 = New System.Windows.Forms.TextBox()
        Me.Frames2 = New System.Windows.Forms.GroupBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Frames7 = New System.Windows.Forms.GroupBox()
        Me.solutionNote = New System.Windows.Forms.Label()
        Me.Frames6 = New System.Windows.Forms.GroupBox()
        Me.ComboTimeUnit = New System.Windows.Forms.ComboBox()
        Me.Frames5 = New System.Windows.Forms.GroupBox()
        Me.scrollTexts2 = New System.Windows.Forms.NumericUpDown()
        Me.Frames4 = New System.Windows.Forms.GroupBox()
        Me.scrollTexts1 = New System.Windows.Forms.NumericUpDown()
        Me.frames3 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cycleTimeUnit3 = New System.Windows.Forms.RadioButton()
        Me.CycleTimeUnit2 = New System.Windows.Forms.RadioButton()
        Me.cycleTimeUnit1 = New System.Windows.Forms.RadioButton()
        Me.Cycletext2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cycleText1 = New System.Windows.Forms.TextBox()
        Me.ExtraOpts2 = New System.Windows.Forms.RadioButton()
        Me.ExtraOpts1 = New System.Windows.Forms.RadioButton()
        Me.Frames0 = New System.Windows.Forms.GroupBox()
        Me.optScale1 = New System.Windows.Forms.RadioButton()
        Me.optscale0 = New System.Windows.Forms.RadioButton()
        Me.Frames1 = New System.Windows.Forms.GroupBox()
        Me.option3D12 = New System.Windows.Forms.RadioButton()
        Me.option3d11 = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.AnnotationText = New System.Windows.Forms.TextBox()
        Me.LBLannotation = New System.Windows.Forms.Label()
        Me.formheader1 = New System.Windows.Forms.Label()
        Me.InstructionPanel = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rInstructionv5 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.NEWmenuTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.MODEL1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MODEL2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MODEL3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MODEL4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NEWTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPENTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenTextTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.CLOSETSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.SAVEASTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.EXCELTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PRINTTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SOLVETSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.STEPTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.endSolvetsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EXITTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.file1TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.File2TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.File3TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.File4TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.EDITtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertRowsTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertColumnsTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteRowsTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteColumnsTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyTableWithHeadersTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyDownTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteFromMyomlabTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.Paste2tsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.VIEWtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.MENUTREEtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.STATUSBARtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.myomlabTSB = New System.Windows.Forms.ToolStripMenuItem()
        Me.LabelsOnToolsOnToolbarsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatToolbarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WidenTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.squeezeTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.FULLSCREENtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextbookmenuTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.MODULEtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.MYOMLABtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteFromMyOMtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyOMlabPasteHelptsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenWebsitetsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.FORMATtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.FONTtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator()
        Me.DecIncTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.DecDecTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.FIXEDtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.COMMAtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeadingZeroTSM2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZEROESTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator()
        Me.TitleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Version5DefaultCOlorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Version4ColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.VERIFYINPUTtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOOLStsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.CALCULATORtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.NORMALDISTRIBUTIONtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalendarTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ANNOTATEtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.snipTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOWtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.CASCADEtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tiletsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator()
        Me.EDITDATAtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripSeparator()
        Me.WINDOW1TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOW2TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOW3TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOW4TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOW5TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOW6TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.WINDOW7TSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.SolveDecTreeTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.HELPtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.CONTENTStsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOPICHELPtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripSeparator()
        Me.TutorialsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.WORDMANUALtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFMANUALtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripSeparator()
        Me.EMAILSUPPORTtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.PROGRAMUPDATEtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripSeparator()
        Me.USERINFORMATIONtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ABOUTtsm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitFullScreenTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditDecTreeTSM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.newTSB = New System.Windows.Forms.ToolStripButton()
        Me.newmenuTSB = New System.Windows.Forms.ToolStripButton()
        Me.openTSB = New System.Windows.Forms.ToolStripButton()
        Me.ExampleTSB = New System.Windows.Forms.ToolStripButton()
        Me.saveTSB = New System.Windows.Forms.ToolStripButton()
        Me.PrintTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.stepTSB = New System.Windows.Forms.ToolStripButton()
        Me.solveTSB = New System.Windows.Forms.ToolStripButton()
        Me.endSolveTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.copyTSB = New System.Windows.Forms.ToolStripButton()
        Me.pasteTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.squeezeTSB = New System.Windows.Forms.ToolStripButton()
        Me.expandTSB = New System.Windows.Forms.ToolStripButton()
        Me.fullScreenTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.insertRowTSB = New System.Windows.Forms.ToolStripButton()
        Me.insertColTSB = New System.Windows.Forms.ToolStripButton()
        Me.copyDownTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.calculatorTSB = New System.Windows.Forms.ToolStripButton()
        Me.NormalTSB = New System.Windows.Forms.ToolStripButton()
        Me.annotateTSB = New System.Windows.Forms.ToolStripButton()
        Me.snipTSB = New System.Windows.Forms.ToolStripButton()
        Me.CalendarTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpTSB = New System.Windows.Forms.ToolStripButton()
        Me.StatusPanelV5 = New System.Windows.Forms.StatusStrip()
        Me.StatusBarLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBarLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusBarLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CMDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PanelTree = New System.Windows.Forms.Panel()
        Me.BOM = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.TSCBfont = New System.Windows.Forms.ToolStripComboBox()
        Me.TSCBfontSize = New System.Windows.Forms.ToolStripComboBox()
        Me.DecIncTSB = New System.Windows.Forms.ToolStripButton()
        Me.DecDecTSB = New System.Windows.Forms.ToolStripButton()
        Me.fixedTSB = New System.Windows.Forms.ToolStripButton()
        Me.LeadingZeroTSB = New System.Windows.Forms.ToolStripButton()
        Me.zeroesTSB = New System.Windows.Forms.ToolStripButton()
        Me.commaTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.BoldTSB = New System.Windows.Forms.ToolStripButton()
        Me.italicTSB = New System.Windows.Forms.ToolStripButton()
        Me.UnderlineTSB = New System.Windows.Forms.ToolStripButton()
        Me.alignLeftTSB = New System.Windows.Forms.ToolStripButton()
        Me.alignCenterTSB = New System.Windows.Forms.ToolStripButton()
        Me.alignRightTSB = New System.Windows.Forms.ToolStripButton()
        Me.ForeColorTSB = New System.Windows.Forms.ToolStripButton()
        Me.BackCOlorTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoFillData = New System.Windows.Forms.ToolStripButton()
        Me.TestBig = New System.Windows.Forms.ToolStripButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripMyomlab = New System.Windows.Forms.ToolStrip()
        Me.myomlabTSBLabel = New System.Windows.Forms.ToolStripLabel()
        Me.myOMlabPasteTSB = New System.Windows.Forms.ToolStripButton()
        Me.copyCellTSB = New System.Windows.Forms.ToolStripButton()
        Me.myOMlabPasteHelpTSB = New System.Windows.Forms.ToolStripButton()
        Me.myLinkTSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.Dec0TSB = New System.Windows.Forms.ToolStripButton()
        Me.Dec1TSB = New System.Windows.Forms.ToolStripButton()
        Me.Dec2TSB = New System.Windows.Forms.ToolStripButton()
        Me.Dec3TSB = New System.Windows.Forms.ToolStripButton()
        Me.Dec4TSB = New System.Windows.Forms.ToolStripButton()
        Me.Dec5TSB = New System.Windows.Forms.ToolStripButton()
        Me.Dec6TSB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.PreviousTSB = New System.Windows.Forms.ToolStripButton()
        Me.NextFileTSB = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuStripSubModels = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Submodel1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ExamplesMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FdgddgfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FdggfdggfdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.extraDataPanel.SuspendLayout()
        Me.Frames9.SuspendLayout()
        Me.frames8.SuspendLayout()
        Me.Frames2.SuspendLayout()
        Me.Frames7.SuspendLayout()
        Me.Frames6.SuspendLayout()
        Me.Frames5.SuspendLayout()
        CType(Me.scrollTexts2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frames4.SuspendLayout()
        CType(Me.scrollTexts1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frames3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Frames0.SuspendLayout()
        Me.Frames1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.InstructionPanel.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusPanelV5.SuspendLayout()
        Me.PanelTree.SuspendLayout()
        Me.toolstrip2.SuspendLayout()
        Me.ToolStripMyomlab.SuspendLayout()
        Me.ContextMenuStripSubModels.SuspendLayout()
        Me.ExamplesMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'extraDataPanel
        '
        Me.extraDataPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.extraDataPanel.BackColor = System.Drawing.Color.LightYellow
        Me.extraDataPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.extraDataPanel.Controls.Add(Me.Frames9)
        Me.extraDataPanel.Controls.Add(Me.frames8)
        Me.extraDataPanel.Controls.Add(Me.Frames2)
        Me.extraDataPanel.Controls.Add(Me.Frames7)
        Me.extraDataPanel.Controls.Add(Me.Frames6)
        Me.extraDataPanel.Controls.Add(Me.Frames5)
        Me.extraDataPanel.Controls.Add(Me.Frames4)
        Me.extraDataPanel.Controls.Add(Me.frames3)
        Me.extraDataPanel.Controls.Add(Me.Frames0)
        Me.extraDataPanel.Controls.Add(Me.Frames1)
        Me.extraDataPanel.Controls.Add(Me.Frame1)
        Me.extraDataPanel.Controls.Add(Me.formheader1)
        Me.extraDataPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.extraDataPanel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.extraDataPanel.Location = New System.Drawing.Point(222, 203)
        Me.extraDataPanel.Margin = New System.Windows.Forms.Padding(2)
        Me.extraDataPanel.Name = "extraDataPanel"
        Me.extraDataPanel.Size = New System.Drawing.Size(1334, 278)
        Me.extraDataPanel.TabIndex = 99
        '
        'Frames9
        '
        Me.Frames9.Controls.Add(Me.Label4)
        Me.Frames9.Controls.Add(Me.cycletext4)
        Me.Frames9.Location = New System.Drawing.Point(650, 188)
        Me.Frames9.Name = "Frames9"
        Me.Frames9.Size = New System.Drawing.Size(178, 66)
        Me.Frames9.TabIndex = 11
        Me.Frames9.TabStop = False
        Me.Frames9.Text = "Project indirect costs"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(71, 38)
        Me.Label4.MaximumSize = New System.Drawing.Size(125, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "per period "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cycletext4
        '
        Me.cycletext4.Location = New System.Drawing.Point(13, 38)
        Me.cycletext4.Name = "cycletext4"
        Me.cycletext4.Size = New System.Drawing.Size(52, 20)
        Me.cycletext4.TabIndex = 3
        Me.cycletext4.Text = "$100000"
        '
        'frames8
        '
        Me.frames8.Controls.Add(Me.cycletext0)
        Me.frames8.Controls.Add(Me.Label3)
        Me.frames8.Controls.Add(Me.cycletext3)
        Me.frames8.Location = New System.Drawing.Point(604, 108)
        Me.frames8.Name = "frames8"
        Me.frames8.Size = New System.Drawing.Size(242, 70)
        Me.frames8.TabIndex = 10
        Me.frames8.TabStop = False
        Me.frames8.Text = "Project penalty cost"
        '
        'cycletext0
        '
        Me.cycletext0.Location = New System.Drawing.Point(178, 38)
        Me.cycletext0.Name = "cycletext0"
        Me.cycletext0.Size = New System.Drawing.Size(54, 20)
        Me.cycletext0.TabIndex = 4
        Me.cycletext0.Text = "99999"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(64, 30)
        Me.Label3.MaximumSize = New System.Drawing.Size(125, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 26)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "per period beginning AFTER period "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cycletext3
        '
        Me.cycletext3.Location = New System.Drawing.Point(6, 38)
        Me.cycletext3.Name = "cycletext3"
        Me.cycletext3.Size = New System.Drawing.Size(52, 20)
        Me.cycletext3.TabIndex = 2
        Me.cycletext3.Text = "$100000"
        '
        'Frames2
        '
        Me.Frames2.Controls.Add(Me.Combo1)
        Me.Frames2.Location = New System.Drawing.Point(219, 18)
        Me.Frames2.Name = "Frames2"
        Me.Frames2.Size = New System.Drawing.Size(281, 69)
        Me.Frames2.TabIndex = 5
        Me.Frames2.TabStop = False
        Me.Frames2.Text = "Frames2"
        '
        'Combo1
        '
        Me.Combo1.FormattingEnabled = True
        Me.Combo1.Location = New System.Drawing.Point(16, 38)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Size = New System.Drawing.Size(258, 21)
        Me.Combo1.TabIndex = 0
        Me.Combo1.Text = "Chase PREVIOUS demand (let workforce vary)"
        '
        'Frames7
        '
        Me.Frames7.Controls.Add(Me.solutionNote)
        Me.Frames7.ForeColor = System.Drawing.Color.Red
        Me.Frames7.Location = New System.Drawing.Point(417, 110)
        Me.Frames7.Name = "Frames7"
        Me.Frames7.Size = New System.Drawing.Size(171, 68)
        Me.Frames7.TabIndex = 9
        Me.Frames7.TabStop = False
        Me.Frames7.Text = "Note"
        '
        'solutionNote
        '
        Me.solutionNote.AllowDrop = True
        Me.solutionNote.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.solutionNote.Location = New System.Drawing.Point(20, 21)
        Me.solutionNote.Name = "solutionNote"
        Me.solutionNote.Size = New System.Drawing.Size(150, 40)
        Me.solutionNote.TabIndex = 0
        Me.solutionNote.Text = "SolutionNote: Multiple optimal solutions exist. yada yada yyad"
        '
        'Frames6
        '
        Me.Frames6.Controls.Add(Me.ComboTimeUnit)
        Me.Frames6.Location = New System.Drawing.Point(255, 110)
        Me.Frames6.MaximumSize = New System.Drawing.Size(180, 80)
        Me.Frames6.Name = "Frames6"
        Me.Frames6.Size = New System.Drawing.Size(156, 69)
        Me.Frames6.TabIndex = 8
        Me.Frames6.TabStop = False
        Me.Frames6.Text = "Frames6"
        '
        'ComboTimeUnit
        '
        Me.ComboTimeUnit.FormattingEnabled = True
        Me.ComboTimeUnit.Location = New System.Drawing.Point(11, 38)
        Me.ComboTimeUnit.Name = "ComboTimeUnit"
        Me.ComboTimeUnit.Size = New System.Drawing.Size(126, 21)
        Me.ComboTimeUnit.TabIndex = 0
        Me.ComboTimeUnit.Text = "quarters"
        '
        'Frames5
        '
        Me.Frames5.Controls.Add(Me.scrollTexts2)
        Me.Frames5.Location = New System.Drawing.Point(6, 108)
        Me.Frames5.Name = "Frames5"
        Me.Frames5.Size = New System.Drawing.Size(206, 70)
        Me.Frames5.TabIndex = 7
        Me.Frames5.TabStop = False
        Me.Frames5.Text = "5Maximum level (depth) in procedure"
        '
        'scrollTexts2
        '
        Me.scrollTexts2.Location = New System.Drawing.Point(16, 38)
        Me.scrollTexts2.Name = "scrollTexts2"
        Me.scrollTexts2.Size = New System.Drawing.Size(89, 20)
        Me.scrollTexts2.TabIndex = 0
        '
        'Frames4
        '
        Me.Frames4.Controls.Add(Me.scrollTexts1)
        Me.Frames4.Location = New System.Drawing.Point(176, 189)
        Me.Frames4.Name = "Frames4"
        Me.Frames4.Size = New System.Drawing.Size(238, 70)
        Me.Frames4.TabIndex = 6
        Me.Frames4.TabStop = False
        Me.Frames4.Text = "4: # seasons (use 4 for qtrs, 12 for mos, etc.)"
        '
        'scrollTexts1
        '
        Me.scrollTexts1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.scrollTexts1.Location = New System.Drawing.Point(16, 38)
        Me.scrollTexts1.Name = "scrollTexts1"
        Me.scrollTexts1.Size = New System.Drawing.Size(89, 20)
        Me.scrollTexts1.TabIndex = 0
        '
        'frames3
        '
        Me.frames3.Controls.Add(Me.Panel1)
        Me.frames3.Controls.Add(Me.Cycletext2)
        Me.frames3.Controls.Add(Me.Label2)
        Me.frames3.Controls.Add(Me.cycleText1)
        Me.frames3.Controls.Add(Me.ExtraOpts2)
        Me.frames3.Controls.Add(Me.ExtraOpts1)
        Me.frames3.Location = New System.Drawing.Point(521, 18)
        Me.frames3.MaximumSize = New System.Drawing.Size(350, 70)
        Me.frames3.MinimumSize = New System.Drawing.Size(325, 0)
        Me.frames3.Name = "frames3"
        Me.frames3.Size = New System.Drawing.Size(325, 70)
        Me.frames3.TabIndex = 4
        Me.frames3.TabStop = False
        Me.frames3.Text = "3Cycle Time Computation"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cycleTimeUnit3)
        Me.Panel1.Controls.Add(Me.CycleTimeUnit2)
        Me.Panel1.Controls.Add(Me.cycleTimeUnit1)
        Me.Panel1.Location = New System.Drawing.Point(239, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(76, 48)
        Me.Panel1.TabIndex = 8
        '
        'cycleTimeUnit3
        '
        Me.cycleTimeUnit3.AutoSize = True
        Me.cycleTimeUnit3.Location = New System.Drawing.Point(2, 33)
        Me.cycleTimeUnit3.Name = "cycleTimeUnit3"
        Me.cycleTimeUnit3.Size = New System.Drawing.Size(51, 17)
        Me.cycleTimeUnit3.TabIndex = 10
        Me.cycleTimeUnit3.TabStop = True
        Me.cycleTimeUnit3.Text = "hours"
        Me.cycleTimeUnit3.UseVisualStyleBackColor = True
        '
        'CycleTimeUnit2
        '
        Me.CycleTimeUnit2.AutoSize = True
        Me.CycleTimeUnit2.Location = New System.Drawing.Point(2, 18)
        Me.CycleTimeUnit2.Name = "CycleTimeUnit2"
        Me.CycleTimeUnit2.Size = New System.Drawing.Size(61, 17)
        Me.CycleTimeUnit2.TabIndex = 9
        Me.CycleTimeUnit2.TabStop = True
        Me.CycleTimeUnit2.Text = "minutes"
        Me.CycleTimeUnit2.UseVisualStyleBackColor = True
        '
        'cycleTimeUnit1
        '
        Me.cycleTimeUnit1.AutoSize = True
        Me.cycleTimeUnit1.Location = New System.Drawing.Point(2, 2)
        Me.cycleTimeUnit1.Name = "cycleTimeUnit1"
        Me.cycleTimeUnit1.Size = New System.Drawing.Size(65, 17)
        Me.cycleTimeUnit1.TabIndex = 8
        Me.cycleTimeUnit1.TabStop = True
        Me.cycleTimeUnit1.Text = "seconds"
        Me.cycleTimeUnit1.UseVisualStyleBackColor = True
        '
        'Cycletext2
        '
        Me.Cycletext2.Location = New System.Drawing.Point(178, 23)
        Me.Cycletext2.Name = "Cycletext2"
        Me.Cycletext2.Size = New System.Drawing.Size(54, 20)
        Me.Cycletext2.TabIndex = 4
        Me.Cycletext2.Text = "99999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(125, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "units per"
        '
        'cycleText1
        '
        Me.cycleText1.Location = New System.Drawing.Point(75, 23)
        Me.cycleText1.Name = "cycleText1"
        Me.cycleText1.Size = New System.Drawing.Size(44, 20)
        Me.cycleText1.TabIndex = 2
        Me.cycleText1.Text = "100000"
        '
        'ExtraOpts2
        '
        Me.ExtraOpts2.AutoSize = True
        Me.ExtraOpts2.Location = New System.Drawing.Point(6, 39)
        Me.ExtraOpts2.Name = "ExtraOpts2"
        Me.ExtraOpts2.Size = New System.Drawing.Size(73, 17)
        Me.ExtraOpts2.TabIndex = 1
        Me.ExtraOpts2.TabStop = True
        Me.ExtraOpts2.Text = "Computed"
        Me.ExtraOpts2.UseVisualStyleBackColor = True
        '
        'ExtraOpts1
        '
        Me.ExtraOpts1.AutoSize = True
        Me.ExtraOpts1.Location = New System.Drawing.Point(6, 16)
        Me.ExtraOpts1.Name = "ExtraOpts1"
        Me.ExtraOpts1.Size = New System.Drawing.Size(53, 17)
        Me.ExtraOpts1.TabIndex = 0
        Me.ExtraOpts1.TabStop = True
        Me.ExtraOpts1.Text = "Given"
        Me.ExtraOpts1.UseVisualStyleBackColor = True
        '
        'Frames0
        '
        Me.Frames0.Controls.Add(Me.optScale1)
        Me.Frames0.Controls.Add(Me.optscale0)
        Me.Frames0.Location = New System.Drawing.Point(423, 203)
        Me.Frames0.Name = "Frames0"
        Me.Frames0.Size = New System.Drawing.Size(185, 70)
        Me.Frames0.TabIndex = 3
        Me.Frames0.TabStop = False
        Me.Frames0.Tag = "1"
        Me.Frames0.Text = "Frames0:Seasonal Factor Scaling"
        '
        'optScale1
        '
        Me.optScale1.AutoSize = True
        Me.optScale1.Location = New System.Drawing.Point(16, 45)
        Me.optScale1.Name = "optScale1"
        Me.optScale1.Size = New System.Drawing.Size(73, 17)
        Me.optScale1.TabIndex = 1
        Me.optScale1.TabStop = True
        Me.optScale1.Text = "optScale1"
        Me.optScale1.UseVisualStyleBackColor = True
        '
        'optscale0
        '
        Me.optscale0.AutoSize = True
        Me.optscale0.Location = New System.Drawing.Point(16, 22)
        Me.optscale0.Name = "optscale0"
        Me.optscale0.Size = New System.Drawing.Size(73, 17)
        Me.optscale0.TabIndex = 0
        Me.optscale0.TabStop = True
        Me.optscale0.Text = "optScale0"
        Me.optscale0.UseVisualStyleBackColor = True
        '
        'Frames1
        '
        Me.Frames1.BackColor = System.Drawing.Color.Transparent
        Me.Frames1.Controls.Add(Me.option3D12)
        Me.Frames1.Controls.Add(Me.option3d11)
        Me.Frames1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Frames1.Location = New System.Drawing.Point(6, 19)
        Me.Frames1.Name = "Frames1"
        Me.Frames1.Size = New System.Drawing.Size(207, 68)
        Me.Frames1.TabIndex = 2
        Me.Frames1.TabStop = False
        Me.Frames1.Tag = "1"
        Me.Frames1.Text = "Frames1"
        '
        'option3D12
        '
        Me.option3D12.AutoSize = True
        Me.option3D12.ForeColor = System.Drawing.Color.Black
        Me.option3D12.Location = New System.Drawing.Point(16, 45)
        Me.option3D12.Name = "option3D12"
        Me.option3D12.Size = New System.Drawing.Size(80, 17)
        Me.option3D12.TabIndex = 1
        Me.option3D12.Text = "Option3d12"
        Me.option3D12.UseVisualStyleBackColor = True
        '
        'option3d11
        '
        Me.option3d11.AutoSize = True
        Me.option3d11.Checked = True
        Me.option3d11.ForeColor = System.Drawing.Color.Black
        Me.option3d11.Location = New System.Drawing.Point(16, 22)
        Me.option3d11.Name = "option3d11"
        Me.option3d11.Size = New System.Drawing.Size(175, 17)
        Me.option3d11.TabIndex = 0
        Me.option3d11.TabStop = True
        Me.option3d11.Text = "Marginal loss and marginal profit"
        Me.option3d11.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.AnnotationText)
        Me.Frame1.Controls.Add(Me.LBLannotation)
        Me.Frame1.Location = New System.Drawing.Point(6, 189)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(164, 65)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "1Comment"
        '
        'AnnotationText
        '
        Me.AnnotationText.BackColor = System.Drawing.Color.AntiqueWhite
        Me.AnnotationText.ForeColor = System.Drawing.Color.DarkRed
        Me.AnnotationText.Location = New System.Drawing.Point(3, 18)
        Me.AnnotationText.Multiline = True
        Me.AnnotationText.Name = "AnnotationText"
        Me.AnnotationText.Size = New System.Drawing.Size(164, 49)
        Me.AnnotationText.TabIndex = 1
        Me.AnnotationText.Text = "yada yada"
        Me.AnnotationText.Visible = False
        '
        'LBLannotation
        '
        Me.LBLannotation.Location = New System.Drawing.Point(6, 16)
        Me.LBLannotation.Name = "LBLannotation"
        Me.LBLannotation.Size = New System.Drawing.Size(152, 41)
        Me.LBLannotation.TabIndex = 0
        Me.LBLannotation.Text = "Annotation"
        '
        'formheader1
        '
        Me.formheader1.AutoSize = True
        Me.formheader1.Location = New System.Drawing.Point(3, 3)
        Me.formheader1.Name = "formheader1"
        Me.formheader1.Size = New System.Drawing.Size(84, 13)
        Me.formheader1.TabIndex = 0
        Me.formheader1.Text = "Extra data panel"
        Me.formheader1.Visible = False
        '
        'InstructionPanel
        '
        Me.InstructionPanel.BackColor = System.Drawing.Color.Salmon
        Me.InstructionPanel.Controls.Add(Me.Label5)
        Me.InstructionPanel.Controls.Add(Me.rInstructionv5)
        Me.InstructionPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.InstructionPanel.Location = New System.Drawing.Point(0, 172)
        Me.InstructionPanel.Margin = New System.Windows.Forms.Padding(2)
        Me.InstructionPanel.Name = "InstructionPanel"
        Me.InstructionPanel.Size = New System.Drawing.Size(1556, 31)
        Me.InstructionPanel.TabIndex = 100
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "INSTRUCTION:"
        '
        'rInstructionv5
        '
        Me.rInstructionv5.AutoSize = True
        Me.rInstructionv5.BackColor = System.Drawing.Color.MistyRose
        Me.rInstructionv5.Font = New System.Drawing.Font("Calibri", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rInstructionv5.Location = New System.Drawing.Point(95, 1)
        Me.rInstructionv5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.rInstructionv5.Name = "rInstructionv5"
        Me.rInstructionv5.Size = New System.Drawing.Size(480, 15)
        Me.rInstructionv5.TabIndex = 99
        Me.rInstructionv5.Text = "Select a module from the TEXTBOOK menu or the MODULE menu or the menutree on the l" & _
            "eft"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileTSM, Me.EDITtsm, Me.VIEWtsm, Me.TextbookmenuTSM, Me.MODULEtsm, Me.MYOMLABtsm, Me.FORMATtsm, Me.TOOLStsm, Me.WINDOWtsm, Me.SolveDecTreeTSM, Me.HELPtsm, Me.ExitFullScreenTSM, Me.EditDecTreeTSM})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1556, 24)
        Me.MenuStrip1.TabIndex = 101
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileTSM
        '
        Me.FileTSM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NEWmenuTSM, Me.NEWTSM, Me.OPENTSM, Me.OpenTextTSM, Me.CLOSETSM, Me.ToolStripMenuItem2, Me.SaveTSM, Me.SAVEASTSM, Me.EXCELTSM, Me.ToolStripMenuItem1, Me.PRINTTSM, Me.ToolStripMenuItem3, Me.SOLVETSM, Me.STEPTSM, Me.endSolvetsm, Me.ToolStripMenuItem4, Me.EXITTSM, Me.ToolStripMenuItem5, Me.file1TSM, Me.File2TSM, Me.File3TSM, Me.File4TSM})
        Me.FileTSM.Name = "FileTSM"
        Me.FileTSM.ShortcutKeyDisplayString = ""
        Me.FileTSM.Size = New System.Drawing.Size(40, 20)
        Me.FileTSM.Text = "&FILE"
        '
        'NEWmenuTSM
        '
        Me.NEWmenuTSM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MODEL1ToolStripMenuItem, Me.MODEL2ToolStripMenuItem, Me.MODEL3ToolStripMenuItem, Me.MODEL4ToolStripMenuItem})
        Me.NEWmenuTSM.Image = CType(resources.GetObject("NEWmenuTSM.Image"), System.Drawing.Image)
        Me.NEWmenuTSM.Name = "NEWmenuTSM"
        Me.NEWmenuTSM.Size = New System.Drawing.Size(179, 22)
        Me.NEWmenuTSM.Text = "New"
        Me.NEWmenuTSM.Visible = False
        '
        'MODEL1ToolStripMenuItem
        '
        Me.MODEL1ToolStripMenuItem.Name = "MODEL1ToolStripMenuItem"
        Me.MODEL1ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.MODEL1ToolStripMenuItem.Text = "MODEL1"
        '
        'MODEL2ToolStripMenuItem
        '
        Me.MODEL2ToolStripMenuItem.Name = "MODEL2ToolStripMenuItem"
        Me.MODEL2ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.MODEL2ToolStripMenuItem.Text = "MODEL2"
        '
        'MODEL3ToolStripMenuItem
        '
        Me.MODEL3ToolStripMenuItem.Name = "MODEL3ToolStripMenuItem"
        Me.MODEL3ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.MODEL3ToolStripMenuItem.Text = "MODEL3"
        '
        'MODEL4ToolStripMenuItem
        '
        Me.MODEL4ToolStripMenuItem.Name = "MODEL4ToolStripMenuItem"
        Me.MODEL4ToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.MODEL4ToolStripMenuItem.Text = "MODEL4"
        '
        'NEWTSM
        '
        Me.NEWTSM.Image = CType(resources.GetObject("NEWTSM.Image"), System.Drawing.Image)
        Me.NEWTSM.Name = "NEWTSM"
        Me.NEWTSM.ShortcutKeyDisplayString = "Ctrl N"
        Me.NEWTSM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NEWTSM.Size = New System.Drawing.Size(179, 22)
        Me.NEWTSM.Text = "&New"
        '
        'OPENTSM
        '
        Me.OPENTSM.Image = CType(resources.GetObject("OPENTSM.Image"), System.Drawing.Image)
        Me.OPENTSM.Name = "OPENTSM"
        Me.OPENTSM.ShortcutKeyDisplayString = "Ctrl O"
        Me.OPENTSM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OPENTSM.Size = New System.Drawing.Size(179, 22)
        Me.OPENTSM.Text = "&Open"
        '
        'OpenTextTSM
        '
        Me.OpenTextTSM.Image = CType(resources.GetObject("OpenTextTSM.Image"), System.Drawing.Image)
        Me.OpenTextTSM.Name = "OpenTextTSM"
        Me.OpenTextTSM.Size = New System.Drawing.Size(179, 22)
        Me.OpenTextTSM.Text = "Open Text Examples"
        '
        'CLOSETSM
        '
        Me.CLOSETSM.Image = CType(resources.GetObject("CLOSETSM.Image"), System.Drawing.Image)
        Me.CLOSETSM.Name = "CLOSETSM"
        Me.CLOSETSM.Size = New System.Drawing.Size(179, 22)
        Me.CLOSETSM.Text = "&Close"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(176, 6)
        '
        'SaveTSM
        '
        Me.SaveTSM.Image = CType(resources.GetObject("SaveTSM.Image"), System.Drawing.Image)
        Me.SaveTSM.Name = "SaveTSM"
        Me.SaveTSM.ShortcutKeyDisplayString = "Ctrl S"
        Me.SaveTSM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveTSM.Size = New System.Drawing.Size(179, 22)
        Me.SaveTSM.Text = "&Save"
        '
        'SAVEASTSM
        '
        Me.SAVEASTSM.Name = "SAVEASTSM"
        Me.SAVEASTSM.Size = New System.Drawing.Size(179, 22)
        Me.SAVEASTSM.Text = "Save as"
        '
        'EXCELTSM
        '
        Me.EXCELTSM.Image = CType(resources.GetObject("EXCELTSM.Image"), System.Drawing.Image)
        Me.EXCELTSM.Name = "EXCELTSM"
        Me.EXCELTSM.Size = New System.Drawing.Size(179, 22)
        Me.EXCELTSM.Text = "Save as Excel File"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(176, 6)
        '
        'PRINTTSM
        '
        Me.PRINTTSM.Image = CType(resources.GetObject("PRINTTSM.Image"), System.Drawing.Image)
        Me.PRINTTSM.Name = "PRINTTSM"
        Me.PRINTTSM.ShortcutKeyDisplayString = "Ctrl P"
        Me.PRINTTSM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PRINTTSM.Size = New System.Drawing.Size(179, 22)
        Me.PRINTTSM.Text = "Print"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(176, 6)
        '
        'SOLVETSM
        '
        Me.SOLVETSM.Image = CType(resources.GetObject("SOLVETSM.Image"), System.Drawing.Image)
        Me.SOLVETSM.Name = "SOLVETSM"
        Me.SOLVETSM.ShortcutKeyDisplayString = "F9"
        Me.SOLVETSM.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.SOLVETSM.Size = New System.Drawing.Size(179, 22)
        Me.SOLVETSM.Text = "&Solve"
        '
        'STEPTSM
        '
        Me.STEPTSM.Image = CType(resources.GetObject("STEPTSM.Image"), System.Drawing.Image)
        Me.STEPTSM.Name = "STEPTSM"
        Me.STEPTSM.Size = New System.Drawing.Size(179, 22)
        Me.STEPTSM.Text = "Step"
        '
        'endSolvetsm
        '
        Me.endSolvetsm.Image = CType(resources.GetObject("endSolvetsm.Image"), System.Drawing.Image)
        Me.endSolvetsm.Name = "endSolvetsm"
        Me.endSolvetsm.Size = New System.Drawing.Size(179, 22)
        Me.endSolvetsm.Text = "Edit Data"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(176, 6)
        '
        'EXITTSM
        '
        Me.EXITTSM.Image = CType(resources.GetObject("EXITTSM.Image"), System.Drawing.Image)
        Me.EXITTSM.Name = "EXITTSM"
        Me.EXITTSM.Size = New System.Drawing.Size(179, 22)
        Me.EXITTSM.Text = "Exit"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(176, 6)
        '
        'file1TSM
        '
        Me.file1TSM.Name = "file1TSM"
        Me.file1TSM.Size = New System.Drawing.Size(179, 22)
        Me.file1TSM.Text = "Last4Files1"
        Me.file1TSM.Visible = False
        '
        'File2TSM
        '
        Me.File2TSM.Name = "File2TSM"
        Me.File2TSM.Size = New System.Drawing.Size(179, 22)
        Me.File2TSM.Text = "Last4Files2"
        Me.File2TSM.Visible = False
        '
        'File3TSM
        '
        Me.File3TSM.Name = "File3TSM"
        Me.File3TSM.Size = New System.Drawing.Size(179, 22)
        Me.File3TSM.Text = "Last4Files3"
        Me.File3TSM.Visible = False
        '
        'File4TSM
        '
        Me.File4TSM.Name = "File4TSM"
        Me.File4TSM.Size = New System.Drawing.Size(179, 22)
        Me.File4TSM.Text = "Last4FIles4"
        Me.File4TSM.Visible = False
        '
        'EDITtsm
        '
        Me.EDITtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRowsTSM, Me.InsertColumnsTSM, Me.ToolStripSeparator13, Me.DeleteRowsTSM, Me.DeleteColumnsTSM, Me.ToolStripSeparator14, Me.CopyTSM, Me.CopyTableWithHeadersTSM, Me.PasteTSM, Me.ToolStripSeparator15, Me.CopyDownTSM, Me.ToolStripSeparator16, Me.PasteFromMyomlabTSM, Me.Paste2tsm})
        Me.EDITtsm.Name = "EDITtsm"
        Me.EDITtsm.Size = New System.Drawing.Size(43, 20)
        Me.EDITtsm.Text = "&EDIT"
        '
        'InsertRowsTSM
        '
        Me.InsertRowsTSM.Image = CType(resources.GetObject("InsertRowsTSM.Image"), System.Drawing.Image)
        Me.InsertRowsTSM.Name = "InsertRowsTSM"
        Me.InsertRowsTSM.Size = New System.Drawing.Size(205, 22)
        Me.InsertRowsTSM.Text = "Insert Row(s)"
        '
        'InsertColumnsTSM
        '
        Me.InsertColumnsTSM.Image = CType(resources.GetObject("InsertColumnsTSM.Image"), System.Drawing.Image)
        Me.InsertColumnsTSM.Name = "InsertColumnsTSM"
        Me.InsertColumnsTSM.Size = New System.Drawing.Size(205, 22)
        Me.InsertColumnsTSM.Text = "Insert Column(s)"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(202, 6)
        '
        'DeleteRowsTSM
        '
        Me.DeleteRowsTSM.Image = CType(resources.GetObject("DeleteRowsTSM.Image"), System.Drawing.Image)
        Me.DeleteRowsTSM.Name = "DeleteRowsTSM"
        Me.DeleteRowsTSM.Size = New System.Drawing.Size(205, 22)
        Me.DeleteRowsTSM.Text = "Delete Row(s)"
        '
        'DeleteColumnsTSM
        '
        Me.DeleteColumnsTSM.Image = CType(resources.GetObject("DeleteColumnsTSM.Image"), System.Drawing.Image)
        Me.DeleteColumnsTSM.Name = "DeleteColumnsTSM"
        Me.DeleteColumnsTSM.Size = New System.Drawing.Size(205, 22)
        Me.DeleteColumnsTSM.Text = "Delete Column(s)"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(202, 6)
        '
        'CopyTSM
        '
        Me.CopyTSM.Image = CType(resources.GetObject("CopyTSM.Image"), System.Drawing.Image)
        Me.CopyTSM.Name = "CopyTSM"
        Me.CopyTSM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyTSM.Size = New System.Drawing.Size(205, 22)
        Me.CopyTSM.Text = "Copy"
        '
        'CopyTableWithHeadersTSM
        '
        Me.CopyTableWithHeadersTSM.Name = "CopyTableWithHeadersTSM"
        Me.CopyTableWithHeadersTSM.Size = New System.Drawing.Size(205, 22)
        Me.CopyTableWithHeadersTSM.Text = "Copy Table with Headers"
        '
        'PasteTSM
        '
        Me.PasteTSM.Image = CType(resources.GetObject("PasteTSM.Image"), System.Drawing.Image)
        Me.PasteTSM.Name = "PasteTSM"
        Me.PasteTSM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteTSM.Size = New System.Drawing.Size(205, 22)
        Me.PasteTSM.Text = "Paste"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(202, 6)
        '
        'CopyDownTSM
        '
        Me.CopyDownTSM.Image = CType(resources.GetObject("CopyDownTSM.Image"), System.Drawing.Image)
        Me.CopyDownTSM.Name = "CopyDownTSM"
        Me.CopyDownTSM.Size = New System.Drawing.Size(205, 22)
        Me.CopyDownTSM.Text = "Copy Down"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(202, 6)
        '
        'PasteFromMyomlabTSM
        '
        Me.PasteFromMyomlabTSM.Image = CType(resources.GetObject("PasteFromMyomlabTSM.Image"), System.Drawing.Image)
        Me.PasteFromMyomlabTSM.Name = "PasteFromMyomlabTSM"
        Me.PasteFromMyomlabTSM.Size = New System.Drawing.Size(205, 22)
        Me.PasteFromMyomlabTSM.Text = "Paste from MyLab"
        '
        'Paste2tsm
        '
        Me.Paste2tsm.Image = CType(resources.GetObject("Paste2tsm.Image"), System.Drawing.Image)
        Me.Paste2tsm.Name = "Paste2tsm"
        Me.Paste2tsm.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.Paste2tsm.Size = New System.Drawing.Size(205, 22)
        Me.Paste2tsm.Text = "Paste2"
        Me.Paste2tsm.Visible = False
        '
        'VIEWtsm
        '
        Me.VIEWtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MENUTREEtsm, Me.STATUSBARtsm, Me.myomlabTSB, Me.LabelsOnToolsOnToolbarsToolStripMenuItem, Me.FormatToolbarToolStripMenuItem, Me.ToolStripMenuItem17, Me.AutoTSM, Me.WidenTSM, Me.squeezeTSM, Me.FULLSCREENtsm})
        Me.VIEWtsm.Name = "VIEWtsm"
        Me.VIEWtsm.Size = New System.Drawing.Size(46, 20)
        Me.VIEWtsm.Text = "&VIEW"
        '
        'MENUTREEtsm
        '
        Me.MENUTREEtsm.Checked = True
        Me.MENUTREEtsm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MENUTREEtsm.Name = "MENUTREEtsm"
        Me.MENUTREEtsm.Size = New System.Drawing.Size(220, 22)
        Me.MENUTREEtsm.Text = "&Module Tree"
        '
        'STATUSBARtsm
        '
        Me.STATUSBARtsm.Checked = True
        Me.STATUSBARtsm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.STATUSBARtsm.Name = "STATUSBARtsm"
        Me.STATUSBARtsm.Size = New System.Drawing.Size(220, 22)
        Me.STATUSBARtsm.Text = "&Status Bar"
        '
        'myomlabTSB
        '
        Me.myomlabTSB.Checked = True
        Me.myomlabTSB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.myomlabTSB.Name = "myomlabTSB"
        Me.myomlabTSB.Size = New System.Drawing.Size(220, 22)
        Me.myomlabTSB.Text = "MyLab Toolbar and Menu"
        '
        'LabelsOnToolsOnToolbarsToolStripMenuItem
        '
        Me.LabelsOnToolsOnToolbarsToolStripMenuItem.Checked = True
        Me.LabelsOnToolsOnToolbarsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LabelsOnToolsOnToolbarsToolStripMenuItem.Name = "LabelsOnToolsOnToolbarsToolStripMenuItem"
        Me.LabelsOnToolsOnToolbarsToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.LabelsOnToolsOnToolbarsToolStripMenuItem.Text = "Labels on Tools on Toolbars"
        '
        'FormatToolbarToolStripMenuItem
        '
        Me.FormatToolbarToolStripMenuItem.Checked = True
        Me.FormatToolbarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FormatToolbarToolStripMenuItem.Name = "FormatToolbarToolStripMenuItem"
        Me.FormatToolbarToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.FormatToolbarToolStripMenuItem.Text = "Format Toolbar"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(217, 6)
        '
        'AutoTSM
        '
        Me.AutoTSM.Name = "AutoTSM"
        Me.AutoTSM.Size = New System.Drawing.Size(220, 22)
        Me.AutoTSM.Text = "&Autofit Columns"
        '
        'WidenTSM
        '
        Me.WidenTSM.Image = CType(resources.GetObject("WidenTSM.Image"), System.Drawing.Image)
        Me.WidenTSM.Name = "WidenTSM"
        Me.WidenTSM.Size = New System.Drawing.Size(220, 22)
        Me.WidenTSM.Text = "&Widen Columns"
        '
        'squeezeTSM
        '
        Me.squeezeTSM.Image = CType(resources.GetObject("squeezeTSM.Image"), System.Drawing.Image)
        Me.squeezeTSM.Name = "squeezeTSM"
        Me.squeezeTSM.Size = New System.Drawing.Size(220, 22)
        Me.squeezeTSM.Text = "Squeeze Columns"
        '
        'FULLSCREENtsm
        '
        Me.FULLSCREENtsm.Name = "FULLSCREENtsm"
        Me.FULLSCREENtsm.Size = New System.Drawing.Size(220, 22)
        Me.FULLSCREENtsm.Text = "&Full Screen"
        '
        'TextbookmenuTSM
        '
        Me.TextbookmenuTSM.Name = "TextbookmenuTSM"
        Me.TextbookmenuTSM.Size = New System.Drawing.Size(98, 20)
        Me.TextbookmenuTSM.Text = "Textbookmenu"
        '
        'MODULEtsm
        '
        Me.MODULEtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem12})
        Me.MODULEtsm.Name = "MODULEtsm"
        Me.MODULEtsm.Size = New System.Drawing.Size(67, 20)
        Me.MODULEtsm.Text = "&MODULE"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(57, 6)
        '
        'MYOMLABtsm
        '
        Me.MYOMLABtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PasteFromMyOMtsm, Me.MyOMlabPasteHelptsm, Me.OpenWebsitetsm})
        Me.MYOMLABtsm.Name = "MYOMLABtsm"
        Me.MYOMLABtsm.Size = New System.Drawing.Size(58, 20)
        Me.MYOMLABtsm.Text = "M&YLAB"
        '
        'PasteFromMyOMtsm
        '
        Me.PasteFromMyOMtsm.Enabled = False
        Me.PasteFromMyOMtsm.Name = "PasteFromMyOMtsm"
        Me.PasteFromMyOMtsm.Size = New System.Drawing.Size(170, 22)
        Me.PasteFromMyOMtsm.Text = "&Paste from MyLab"
        '
        'MyOMlabPasteHelptsm
        '
        Me.MyOMlabPasteHelptsm.Name = "MyOMlabPasteHelptsm"
        Me.MyOMlabPasteHelptsm.Size = New System.Drawing.Size(170, 22)
        Me.MyOMlabPasteHelptsm.Text = "MyLab Paste &Help"
        '
        'OpenWebsitetsm
        '
        Me.OpenWebsitetsm.Name = "OpenWebsitetsm"
        Me.OpenWebsitetsm.Size = New System.Drawing.Size(170, 22)
        Me.OpenWebsitetsm.Text = "&MyLab Website"
        '
        'FORMATtsm
        '
        Me.FORMATtsm.Checked = True
        Me.FORMATtsm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FORMATtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FONTtsm, Me.ToolStripMenuItem19, Me.DecIncTSM, Me.DecDecTSM, Me.FIXEDtsm, Me.COMMAtsm, Me.LeadingZeroTSM2, Me.ZEROESTSM, Me.ToolStripMenuItem21, Me.TitleToolStripMenuItem, Me.ToolStripSeparator2, Me.Version5DefaultCOlorsToolStripMenuItem, Me.Version4ColorsToolStripMenuItem, Me.BackgroundColorToolStripMenuItem, Me.ToolStripSeparator18, Me.VERIFYINPUTtsm})
        Me.FORMATtsm.Name = "FORMATtsm"
        Me.FORMATtsm.Size = New System.Drawing.Size(66, 20)
        Me.FORMATtsm.Text = "FO&RMAT"
        '
        'FONTtsm
        '
        Me.FONTtsm.Image = CType(resources.GetObject("FONTtsm.Image"), System.Drawing.Image)
        Me.FONTtsm.Name = "FONTtsm"
        Me.FONTtsm.Size = New System.Drawing.Size(237, 22)
        Me.FONTtsm.Text = "&Font Dialog"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(234, 6)
        '
        'DecIncTSM
        '
        Me.DecIncTSM.Image = CType(resources.GetObject("DecIncTSM.Image"), System.Drawing.Image)
        Me.DecIncTSM.Name = "DecIncTSM"
        Me.DecIncTSM.Size = New System.Drawing.Size(237, 22)
        Me.DecIncTSM.Text = "&Increase Number of Decimals"
        '
        'DecDecTSM
        '
        Me.DecDecTSM.Image = CType(resources.GetObject("DecDecTSM.Image"), System.Drawing.Image)
        Me.DecDecTSM.Name = "DecDecTSM"
        Me.DecDecTSM.Size = New System.Drawing.Size(237, 22)
        Me.DecDecTSM.Text = "&Decrease Number of Decimals"
        '
        'FIXEDtsm
        '
        Me.FIXEDtsm.Name = "FIXEDtsm"
        Me.FIXEDtsm.Size = New System.Drawing.Size(237, 22)
        Me.FIXEDtsm.Text = "F&ixed Decimals"
        '
        'COMMAtsm
        '
        Me.COMMAtsm.Image = CType(resources.GetObject("COMMAtsm.Image"), System.Drawing.Image)
        Me.COMMAtsm.Name = "COMMAtsm"
        Me.COMMAtsm.Size = New System.Drawing.Size(237, 22)
        Me.COMMAtsm.Text = "&Comma"
        '
        'LeadingZeroTSM2
        '
        Me.LeadingZeroTSM2.Image = CType(resources.GetObject("LeadingZeroTSM2.Image"), System.Drawing.Image)
        Me.LeadingZeroTSM2.Name = "LeadingZeroTSM2"
        Me.LeadingZeroTSM2.Size = New System.Drawing.Size(237, 22)
        Me.LeadingZeroTSM2.Text = "&Leading Zero"
        '
        'ZEROESTSM
        '
        Me.ZEROESTSM.Image = CType(resources.GetObject("ZEROESTSM.Image"), System.Drawing.Image)
        Me.ZEROESTSM.Name = "ZEROESTSM"
        Me.ZEROESTSM.Size = New System.Drawing.Size(237, 22)
        Me.ZEROESTSM.Text = "&Hide Zeroes"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(234, 6)
        '
        'TitleToolStripMenuItem
        '
        Me.TitleToolStripMenuItem.Name = "TitleToolStripMenuItem"
        Me.TitleToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.TitleToolStripMenuItem.Text = "Edit Problem Title"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(234, 6)
        '
        'Version5DefaultCOlorsToolStripMenuItem
        '
        Me.Version5DefaultCOlorsToolStripMenuItem.Name = "Version5DefaultCOlorsToolStripMenuItem"
        Me.Version5DefaultCOlorsToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.Version5DefaultCOlorsToolStripMenuItem.Text = "Version 5 Default Colors"
        '
        'Version4ColorsToolStripMenuItem
        '
        Me.Version4ColorsToolStripMenuItem.Name = "Version4ColorsToolStripMenuItem"
        Me.Version4ColorsToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.Version4ColorsToolStripMenuItem.Text = "Version 4: Gray Background"
        '
        'BackgroundColorToolStripMenuItem
        '
        Me.BackgroundColorToolStripMenuItem.Name = "BackgroundColorToolStripMenuItem"
        Me.BackgroundColorToolStripMenuItem.Size = New System.Drawing.Size(237, 22)
        Me.BackgroundColorToolStripMenuItem.Text = "User defined background color"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(234, 6)
        '
        'VERIFYINPUTtsm
        '
        Me.VERIFYINPUTtsm.Checked = True
        Me.VERIFYINPUTtsm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VERIFYINPUTtsm.Name = "VERIFYINPUTtsm"
        Me.VERIFYINPUTtsm.Size = New System.Drawing.Size(237, 22)
        Me.VERIFYINPUTtsm.Text = "&Verify Input"
        '
        'TOOLStsm
        '
        Me.TOOLStsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CALCULATORtsm, Me.NORMALDISTRIBUTIONtsm, Me.CalendarTSM, Me.ANNOTATEtsm, Me.snipTSM, Me.OptionsTSM})
        Me.TOOLStsm.Name = "TOOLStsm"
        Me.TOOLStsm.Size = New System.Drawing.Size(55, 20)
        Me.TOOLStsm.Text = "&TOOLS"
        '
        'CALCULATORtsm
        '
        Me.CALCULATORtsm.Image = CType(resources.GetObject("CALCULATORtsm.Image"), System.Drawing.Image)
        Me.CALCULATORtsm.Name = "CALCULATORtsm"
        Me.CALCULATORtsm.Size = New System.Drawing.Size(179, 22)
        Me.CALCULATORtsm.Text = "&Calculator"
        '
        'NORMALDISTRIBUTIONtsm
        '
        Me.NORMALDISTRIBUTIONtsm.Image = CType(resources.GetObject("NORMALDISTRIBUTIONtsm.Image"), System.Drawing.Image)
        Me.NORMALDISTRIBUTIONtsm.Name = "NORMALDISTRIBUTIONtsm"
        Me.NORMALDISTRIBUTIONtsm.Size = New System.Drawing.Size(179, 22)
        Me.NORMALDISTRIBUTIONtsm.Text = "&Normal Distribution"
        '
        'CalendarTSM
        '
        Me.CalendarTSM.Image = CType(resources.GetObject("CalendarTSM.Image"), System.Drawing.Image)
        Me.CalendarTSM.Name = "CalendarTSM"
        Me.CalendarTSM.Size = New System.Drawing.Size(179, 22)
        Me.CalendarTSM.Text = "C&alendar"
        '
        'ANNOTATEtsm
        '
        Me.ANNOTATEtsm.Image = CType(resources.GetObject("ANNOTATEtsm.Image"), System.Drawing.Image)
        Me.ANNOTATEtsm.Name = "ANNOTATEtsm"
        Me.ANNOTATEtsm.Size = New System.Drawing.Size(179, 22)
        Me.ANNOTATEtsm.Text = "Co&mment"
        '
        'snipTSM
        '
        Me.snipTSM.Image = CType(resources.GetObject("snipTSM.Image"), System.Drawing.Image)
        Me.snipTSM.Name = "snipTSM"
        Me.snipTSM.Size = New System.Drawing.Size(179, 22)
        Me.snipTSM.Text = "&Snipping Tool"
        '
        'OptionsTSM
        '
        Me.OptionsTSM.Image = CType(resources.GetObject("OptionsTSM.Image"), System.Drawing.Image)
        Me.OptionsTSM.Name = "OptionsTSM"
        Me.OptionsTSM.Size = New System.Drawing.Size(179, 22)
        Me.OptionsTSM.Text = "&Options"
        '
        'WINDOWtsm
        '
        Me.WINDOWtsm.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.WINDOWtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CASCADEtsm, Me.Tiletsm, Me.ToolStripMenuItem22, Me.EDITDATAtsm, Me.ToolStripMenuItem23, Me.WINDOW1TSM, Me.WINDOW2TSM, Me.WINDOW3TSM, Me.WINDOW4TSM, Me.WINDOW5TSM, Me.WINDOW6TSM, Me.WINDOW7TSM})
        Me.WINDOWtsm.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WINDOWtsm.ForeColor = System.Drawing.Color.DarkGreen
        Me.WINDOWtsm.Image = My.Resources.Resources.copydown2
        Me.WINDOWtsm.Name = "WINDOWtsm"
        Me.WINDOWtsm.Size = New System.Drawing.Size(102, 20)
        Me.WINDOWtsm.Text = "&SOLUTIONS"
        '
        'CASCADEtsm
        '
        Me.CASCADEtsm.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CASCADEtsm.Name = "CASCADEtsm"
        Me.CASCADEtsm.Size = New System.Drawing.Size(131, 22)
        Me.CASCADEtsm.Text = "&Cascade"
        '
        'Tiletsm
        '
        Me.Tiletsm.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Tiletsm.Name = "Tiletsm"
        Me.Tiletsm.Size = New System.Drawing.Size(131, 22)
        Me.Tiletsm.Text = "&Tile"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(128, 6)
        '
        'EDITDATAtsm
        '
        Me.EDITDATAtsm.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.EDITDATAtsm.Image = My.Resources.Resources.editData2
        Me.EDITDATAtsm.Name = "EDITDATAtsm"
        Me.EDITDATAtsm.Size = New System.Drawing.Size(131, 22)
        Me.EDITDATAtsm.Text = "&Edit data"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(128, 6)
        '
        'WINDOW1TSM
        '
        Me.WINDOW1TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW1TSM.Name = "WINDOW1TSM"
        Me.WINDOW1TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW1TSM.Text = "WINDOW1"
        '
        'WINDOW2TSM
        '
        Me.WINDOW2TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW2TSM.Name = "WINDOW2TSM"
        Me.WINDOW2TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW2TSM.Text = "WINDOW2"
        '
        'WINDOW3TSM
        '
        Me.WINDOW3TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW3TSM.Name = "WINDOW3TSM"
        Me.WINDOW3TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW3TSM.Text = "WINDOW3"
        '
        'WINDOW4TSM
        '
        Me.WINDOW4TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW4TSM.Name = "WINDOW4TSM"
        Me.WINDOW4TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW4TSM.Text = "WINDOW4"
        '
        'WINDOW5TSM
        '
        Me.WINDOW5TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW5TSM.Name = "WINDOW5TSM"
        Me.WINDOW5TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW5TSM.Text = "WINDOW5"
        '
        'WINDOW6TSM
        '
        Me.WINDOW6TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW6TSM.Name = "WINDOW6TSM"
        Me.WINDOW6TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW6TSM.Text = "WINDOW6"
        '
        'WINDOW7TSM
        '
        Me.WINDOW7TSM.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.WINDOW7TSM.Name = "WINDOW7TSM"
        Me.WINDOW7TSM.Size = New System.Drawing.Size(131, 22)
        Me.WINDOW7TSM.Text = "Graph"
        '
        'SolveDecTreeTSM
        '
        Me.SolveDecTreeTSM.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.SolveDecTreeTSM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SolveDecTreeTSM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SolveDecTreeTSM.Image = My.Resources.Resources.solve2
        Me.SolveDecTreeTSM.Name = "SolveDecTreeTSM"
        Me.SolveDecTreeTSM.Size = New System.Drawing.Size(98, 20)
        Me.SolveDecTreeTSM.Text = "&SOLUTIONS"
        '
        'HELPtsm
        '
        Me.HELPtsm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CONTENTStsm, Me.IndexToolStripMenuItem, Me.TOPICHELPtsm, Me.ToolStripMenuItem24, Me.TutorialsToolStripMenuItem, Me.ToolStripSeparator20, Me.WORDMANUALtsm, Me.PDFMANUALtsm, Me.ToolStripMenuItem27, Me.EMAILSUPPORTtsm, Me.PROGRAMUPDATEtsm, Me.ToolStripMenuItem28, Me.USERINFORMATIONtsm, Me.ABOUTtsm})
        Me.HELPtsm.Name = "HELPtsm"
        Me.HELPtsm.Size = New System.Drawing.Size(47, 20)
        Me.HELPtsm.Text = "&HELP"
        '
        'CONTENTStsm
        '
        Me.CONTENTStsm.Image = CType(resources.GetObject("CONTENTStsm.Image"), System.Drawing.Image)
        Me.CONTENTStsm.Name = "CONTENTStsm"
        Me.CONTENTStsm.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.CONTENTStsm.Size = New System.Drawing.Size(232, 22)
        Me.CONTENTStsm.Text = "Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.IndexToolStripMenuItem.Text = "Index"
        '
        'TOPICHELPtsm
        '
        Me.TOPICHELPtsm.Image = CType(resources.GetObject("TOPICHELPtsm.Image"), System.Drawing.Image)
        Me.TOPICHELPtsm.Name = "TOPICHELPtsm"
        Me.TOPICHELPtsm.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.TOPICHELPtsm.Size = New System.Drawing.Size(232, 22)
        Me.TOPICHELPtsm.Text = "Topic Help"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(229, 6)
        '
        'TutorialsToolStripMenuItem
        '
        Me.TutorialsToolStripMenuItem.Name = "TutorialsToolStripMenuItem"
        Me.TutorialsToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.TutorialsToolStripMenuItem.Text = "Tutorials"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(229, 6)
        '
        'WORDMANUALtsm
        '
        Me.WORDMANUALtsm.Name = "WORDMANUALtsm"
        Me.WORDMANUALtsm.Size = New System.Drawing.Size(232, 22)
        Me.WORDMANUALtsm.Text = "Word Manual"
        '
        'PDFMANUALtsm
        '
        Me.PDFMANUALtsm.Name = "PDFMANUALtsm"
        Me.PDFMANUALtsm.Size = New System.Drawing.Size(232, 22)
        Me.PDFMANUALtsm.Text = "PDF Manual"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(229, 6)
        '
        'EMAILSUPPORTtsm
        '
        Me.EMAILSUPPORTtsm.Image = CType(resources.GetObject("EMAILSUPPORTtsm.Image"), System.Drawing.Image)
        Me.EMAILSUPPORTtsm.Name = "EMAILSUPPORTtsm"
        Me.EMAILSUPPORTtsm.Size = New System.Drawing.Size(232, 22)
        Me.EMAILSUPPORTtsm.Text = "E-mail Support"
        '
        'PROGRAMUPDATEtsm
        '
        Me.PROGRAMUPDATEtsm.Name = "PROGRAMUPDATEtsm"
        Me.PROGRAMUPDATEtsm.Size = New System.Drawing.Size(232, 22)
        Me.PROGRAMUPDATEtsm.Text = "Program Update"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(229, 6)
        '
        'USERINFORMATIONtsm
        '
        Me.USERINFORMATIONtsm.Image = CType(resources.GetObject("USERINFORMATIONtsm.Image"), System.Drawing.Image)
        Me.USERINFORMATIONtsm.Name = "USERINFORMATIONtsm"
        Me.USERINFORMATIONtsm.Size = New System.Drawing.Size(232, 22)
        Me.USERINFORMATIONtsm.Text = "User Information (Options)"
        '
        'ABOUTtsm
        '
        Me.ABOUTtsm.Image = CType(resources.GetObject("ABOUTtsm.Image"), System.Drawing.Image)
        Me.ABOUTtsm.Name = "ABOUTtsm"
        Me.ABOUTtsm.Size = New System.Drawing.Size(232, 22)
        Me.ABOUTtsm.Text = "About POM-QM for Windows"
        '
        'ExitFullScreenTSM
        '
        Me.ExitFullScreenTSM.ForeColor = System.Drawing.Color.Red
        Me.ExitFullScreenTSM.Name = "ExitFullScreenTSM"
        Me.ExitFullScreenTSM.Size = New System.Drawing.Size(116, 20)
        Me.ExitFullScreenTSM.Text = "EXIT FULL SCREEN"
        Me.ExitFullScreenTSM.Visible = False
        '
        'EditDecTreeTSM
        '
        Me.EditDecTreeTSM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditDecTreeTSM.Image = My.Resources.Resources.editData2
        Me.EditDecTreeTSM.Name = "EditDecTreeTSM"
        Me.EditDecTreeTSM.Size = New System.Drawing.Size(88, 20)
        Me.EditDecTreeTSM.Text = "EDIT TREE"
        Me.EditDecTreeTSM.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.newTSB, Me.newmenuTSB, Me.openTSB, Me.ExampleTSB, Me.saveTSB, Me.PrintTSB, Me.ToolStripSeparator1, Me.stepTSB, Me.solveTSB, Me.endSolveTSB, Me.ToolStripSeparator7, Me.copyTSB, Me.pasteTSB, Me.ToolStripSeparator3, Me.squeezeTSB, Me.expandTSB, Me.fullScreenTSB, Me.ToolStripSeparator5, Me.insertRowTSB, Me.insertColTSB, Me.copyDownTSB, Me.ToolStripSeparator4, Me.calculatorTSB, Me.NormalTSB, Me.annotateTSB, Me.snipTSB, Me.CalendarTSB, Me.ToolStripSeparator6, Me.HelpTSB})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1556, 69)
        Me.ToolStrip1.TabIndex = 102
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'newTSB
        '
        Me.newTSB.Image = CType(resources.GetObject("newTSB.Image"), System.Drawing.Image)
        Me.newTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.newTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.newTSB.Name = "newTSB"
        Me.newTSB.Size = New System.Drawing.Size(36, 66)
        Me.newTSB.Text = "New"
        Me.newTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'newmenuTSB
        '
        Me.newmenuTSB.Image = CType(resources.GetObject("newmenuTSB.Image"), System.Drawing.Image)
        Me.newmenuTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.newmenuTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.newmenuTSB.Name = "newmenuTSB"
        Me.newmenuTSB.Size = New System.Drawing.Size(36, 66)
        Me.newmenuTSB.Text = "New"
        Me.newmenuTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'openTSB
        '
        Me.openTSB.Image = CType(resources.GetObject("openTSB.Image"), System.Drawing.Image)
        Me.openTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.openTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.openTSB.Name = "openTSB"
        Me.openTSB.Size = New System.Drawing.Size(40, 66)
        Me.openTSB.Text = "Open"
        Me.openTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ExampleTSB
        '
        Me.ExampleTSB.Image = CType(resources.GetObject("ExampleTSB.Image"), System.Drawing.Image)
        Me.ExampleTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExampleTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExampleTSB.Name = "ExampleTSB"
        Me.ExampleTSB.Size = New System.Drawing.Size(60, 66)
        Me.ExampleTSB.Text = "Examples"
        Me.ExampleTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'saveTSB
        '
        Me.saveTSB.Image = CType(resources.GetObject("saveTSB.Image"), System.Drawing.Image)
        Me.saveTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.saveTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.saveTSB.Name = "saveTSB"
        Me.saveTSB.Size = New System.Drawing.Size(36, 66)
        Me.saveTSB.Text = "Save"
        Me.saveTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PrintTSB
        '
        Me.PrintTSB.Image = CType(resources.GetObject("PrintTSB.Image"), System.Drawing.Image)
        Me.PrintTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrintTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintTSB.Name = "PrintTSB"
        Me.PrintTSB.Size = New System.Drawing.Size(36, 66)
        Me.PrintTSB.Text = "Print"
        Me.PrintTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 69)
        '
        'stepTSB
        '
        Me.stepTSB.Image = CType(resources.GetObject("stepTSB.Image"), System.Drawing.Image)
        Me.stepTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.stepTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.stepTSB.Name = "stepTSB"
        Me.stepTSB.Size = New System.Drawing.Size(66, 66)
        Me.stepTSB.Text = "Step"
        Me.stepTSB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.stepTSB.ToolTipText = "Step through iterations"
        '
        'solveTSB
        '
        Me.solveTSB.Image = CType(resources.GetObject("solveTSB.Image"), System.Drawing.Image)
        Me.solveTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.solveTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.solveTSB.Name = "solveTSB"
        Me.solveTSB.Size = New System.Drawing.Size(71, 66)
        Me.solveTSB.Text = "&Solve"
        Me.solveTSB.ToolTipText = "Solve problem"
        '
        'endSolveTSB
        '
        Me.endSolveTSB.Image = CType(resources.GetObject("endSolveTSB.Image"), System.Drawing.Image)
        Me.endSolveTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.endSolveTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.endSolveTSB.Name = "endSolveTSB"
        Me.endSolveTSB.Size = New System.Drawing.Size(74, 66)
        Me.endSolveTSB.Text = "Edit Data"
        Me.endSolveTSB.ToolTipText = "Return to Data Screen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 69)
        '
        'copyTSB
        '
        Me.copyTSB.Image = CType(resources.GetObject("copyTSB.Image"), System.Drawing.Image)
        Me.copyTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.copyTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.copyTSB.Name = "copyTSB"
        Me.copyTSB.Size = New System.Drawing.Size(39, 66)
        Me.copyTSB.Text = "Copy"
        Me.copyTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'pasteTSB
        '
        Me.pasteTSB.Image = CType(resources.GetObject("pasteTSB.Image"), System.Drawing.Image)
        Me.pasteTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.pasteTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pasteTSB.Name = "pasteTSB"
        Me.pasteTSB.Size = New System.Drawing.Size(39, 66)
        Me.pasteTSB.Text = "Paste"
        Me.pasteTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.pasteTSB.ToolTipText = "Paste, bginning at current cell"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 69)
        '
        'squeezeTSB
        '
        Me.squeezeTSB.Image = CType(resources.GetObject("squeezeTSB.Image"), System.Drawing.Image)
        Me.squeezeTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.squeezeTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.squeezeTSB.Name = "squeezeTSB"
        Me.squeezeTSB.Size = New System.Drawing.Size(59, 66)
        Me.squeezeTSB.Text = "Autofit" & Global.Microsoft.VisualBasic.ChrW(13) & "Columns"
        Me.squeezeTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.squeezeTSB.ToolTipText = "Set columns to minimum widths to display information"
        '
        'expandTSB
        '
        Me.expandTSB.Image = CType(resources.GetObject("expandTSB.Image"), System.Drawing.Image)
        Me.expandTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.expandTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.expandTSB.Name = "expandTSB"
        Me.expandTSB.Size = New System.Drawing.Size(59, 66)
        Me.expandTSB.Text = "Widen" & Global.Microsoft.VisualBasic.ChrW(13) & "Columns"
        Me.expandTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.expandTSB.ToolTipText = "Widen all columns by 10%"
        '
        'fullScreenTSB
        '
        Me.fullScreenTSB.Image = CType(resources.GetObject("fullScreenTSB.Image"), System.Drawing.Image)
        Me.fullScreenTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.fullScreenTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.fullScreenTSB.Name = "fullScreenTSB"
        Me.fullScreenTSB.Size = New System.Drawing.Size(46, 66)
        Me.fullScreenTSB.Text = "Full" & Global.Microsoft.VisualBasic.ChrW(13) & "Screen"
        Me.fullScreenTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.fullScreenTSB.ToolTipText = "Full" & Global.Microsoft.VisualBasic.ChrW(13) & "Screen - remove tool" & _
            "bars"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 69)
        '
        'insertRowTSB
        '
        Me.insertRowTSB.Image = CType(resources.GetObject("insertRowTSB.Image"), System.Drawing.Image)
        Me.insertRowTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.insertRowTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.insertRowTSB.Name = "insertRowTSB"
        Me.insertRowTSB.Size = New System.Drawing.Size(47, 66)
        Me.insertRowTSB.Text = "Insert" & Global.Microsoft.VisualBasic.ChrW(13) & "Row(s)"
        Me.insertRowTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.insertRowTSB.ToolTipText = "Insert" & Global.Microsoft.VisualBasic.ChrW(13) & " rows"
        '
        'insertColTSB
        '
        Me.insertColTSB.Image = CType(resources.GetObject("insertColTSB.Image"), System.Drawing.Image)
        Me.insertColTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.insertColTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.insertColTSB.Name = "insertColTSB"
        Me.insertColTSB.Size = New System.Drawing.Size(67, 66)
        Me.insertColTSB.Text = "Insert" & Global.Microsoft.VisualBasic.ChrW(13) & "Column(s)"
        Me.insertColTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'copyDownTSB
        '
        Me.copyDownTSB.Image = CType(resources.GetObject("copyDownTSB.Image"), System.Drawing.Image)
        Me.copyDownTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.copyDownTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.copyDownTSB.Name = "copyDownTSB"
        Me.copyDownTSB.Size = New System.Drawing.Size(62, 66)
        Me.copyDownTSB.Text = "Copy Cell" & Global.Microsoft.VisualBasic.ChrW(13) & "Down"
        Me.copyDownTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.copyDownTSB.ToolTipText = "Copy contents of current cell to bottom of column"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 69)
        '
        'calculatorTSB
        '
        Me.calculatorTSB.Image = CType(resources.GetObject("calculatorTSB.Image"), System.Drawing.Image)
        Me.calculatorTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.calculatorTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.calculatorTSB.Name = "calculatorTSB"
        Me.calculatorTSB.Size = New System.Drawing.Size(65, 66)
        Me.calculatorTSB.Text = "Calculator"
        Me.calculatorTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.calculatorTSB.ToolTipText = "Display (Windows) Calculator"
        '
        'NormalTSB
        '
        Me.NormalTSB.Image = CType(resources.GetObject("NormalTSB.Image"), System.Drawing.Image)
        Me.NormalTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NormalTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NormalTSB.Name = "NormalTSB"
        Me.NormalTSB.Size = New System.Drawing.Size(73, 66)
        Me.NormalTSB.Text = "Normal" & Global.Microsoft.VisualBasic.ChrW(13) & "Distribution"
        Me.NormalTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NormalTSB.ToolTipText = "Brings up a Normal Distribution calculator"
        '
        'annotateTSB
        '
        Me.annotateTSB.Image = CType(resources.GetObject("annotateTSB.Image"), System.Drawing.Image)
        Me.annotateTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.annotateTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.annotateTSB.Name = "annotateTSB"
        Me.annotateTSB.Size = New System.Drawing.Size(65, 66)
        Me.annotateTSB.Text = "Comment"
        Me.annotateTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.annotateTSB.ToolTipText = "Display a comment with the problem"
        '
        'snipTSB
        '
        Me.snipTSB.Image = CType(resources.GetObject("snipTSB.Image"), System.Drawing.Image)
        Me.snipTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.snipTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.snipTSB.Name = "snipTSB"
        Me.snipTSB.Size = New System.Drawing.Size(40, 66)
        Me.snipTSB.Text = " Snip "
        Me.snipTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.snipTSB.ToolTipText = "Open Windows Snip Tool"
        '
        'CalendarTSB
        '
        Me.CalendarTSB.Image = CType(resources.GetObject("CalendarTSB.Image"), System.Drawing.Image)
        Me.CalendarTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CalendarTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalendarTSB.Name = "CalendarTSB"
        Me.CalendarTSB.Size = New System.Drawing.Size(58, 66)
        Me.CalendarTSB.Text = "Calendar"
        Me.CalendarTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CalendarTSB.ToolTipText = "Display Calendar"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 69)
        '
        'HelpTSB
        '
        Me.HelpTSB.Image = CType(resources.GetObject("HelpTSB.Image"), System.Drawing.Image)
        Me.HelpTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.HelpTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpTSB.Name = "HelpTSB"
        Me.HelpTSB.Size = New System.Drawing.Size(36, 66)
        Me.HelpTSB.Text = "Help"
        Me.HelpTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusPanelV5
        '
        Me.StatusPanelV5.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.StatusPanelV5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBarLabel1, Me.StatusBarLabel2, Me.StatusBarLabel3, Me.ToolStripStatusLabel1})
        Me.StatusPanelV5.Location = New System.Drawing.Point(0, 711)
        Me.StatusPanelV5.Name = "StatusPanelV5"
        Me.StatusPanelV5.Size = New System.Drawing.Size(1556, 24)
        Me.StatusPanelV5.TabIndex = 108
        Me.StatusPanelV5.Text = "StatusStrip1"
        '
        'StatusBarLabel1
        '
        Me.StatusBarLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBarLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusBarLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.StatusBarLabel1.Name = "StatusBarLabel1"
        Me.StatusBarLabel1.Size = New System.Drawing.Size(306, 19)
        Me.StatusBarLabel1.Text = "See www.publisher.example/author for product updates"
        '
        'StatusBarLabel2
        '
        Me.StatusBarLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBarLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusBarLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.StatusBarLabel2.Name = "StatusBarLabel2"
        Me.StatusBarLabel2.Size = New System.Drawing.Size(110, 19)
        Me.StatusBarLabel2.Text = "Main Menu Screen"
        '
        'StatusBarLabel3
        '
        Me.StatusBarLabel3.BackColor = System.Drawing.SystemColors.Control
        Me.StatusBarLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusBarLabel3.Name = "StatusBarLabel3"
        Me.StatusBarLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusBarLabel3.Size = New System.Drawing.Size(958, 19)
        Me.StatusBarLabel3.Spring = True
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(167, 19)
        Me.ToolStripStatusLabel1.Text = "Developed by Jordan Q. Avery"
        '
        'CMDialog1
        '
        Me.CMDialog1.FileName = "OpenFileDialog1"
        Me.CMDialog1.Title = "Open File Dialog"
        '
        'PanelTree
        '
        Me.PanelTree.BackColor = System.Drawing.Color.PeachPuff
        Me.PanelTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTree.Controls.Add(Me.BOM)
        Me.PanelTree.Controls.Add(Me.Label1)
        Me.PanelTree.Controls.Add(Me.Button1)
        Me.PanelTree.Controls.Add(Me.TreeView1)
        Me.PanelTree.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelTree.Location = New System.Drawing.Point(0, 203)
        Me.PanelTree.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTree.Name = "PanelTree"
        Me.PanelTree.Size = New System.Drawing.Size(222, 508)
        Me.PanelTree.TabIndex = 113
        '
        'BOM
        '
        Me.BOM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BOM.Location = New System.Drawing.Point(6, 138)
        Me.BOM.Name = "BOM"
        Me.BOM.Size = New System.Drawing.Size(219, 516)
        Me.BOM.TabIndex = 5
        Me.BOM.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Module Tree"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(116, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(87, 25)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Hide Panel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.Color.PeachPuff
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.Location = New System.Drawing.Point(3, 34)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "Node0"
        TreeNode1.Text = "POM: Create New File"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.TreeView1.Size = New System.Drawing.Size(218, 561)
        Me.TreeView1.TabIndex = 0
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'toolstrip2
        '
        Me.toolstrip2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.toolstrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.ToolStripSeparator8, Me.TSCBfont, Me.TSCBfontSize, Me.ToolStripSeparator9, Me.DecIncTSB, Me.DecDecTSB, Me.fixedTSB, Me.LeadingZeroTSB, Me.zeroesTSB, Me.commaTSB, Me.ToolStripSeparator12, Me.ToolStripLabel4, Me.BoldTSB, Me.italicTSB, Me.UnderlineTSB, Me.alignLeftTSB, Me.alignCenterTSB, Me.alignRightTSB, Me.ToolStripSeparator10, Me.ForeColorTSB, Me.BackCOlorTSB, Me.ToolStripSeparator17, Me.AutoFillData, Me.TestBig})
        Me.toolstrip2.Location = New System.Drawing.Point(0, 147)
        Me.toolstrip2.Name = "toolstrip2"
        Me.toolstrip2.Size = New System.Drawing.Size(1556, 25)
        Me.toolstrip2.TabIndex = 106
        Me.toolstrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(100, 22)
        Me.ToolStripLabel3.Text = "Table formatting"
        '
        'TSCBfont
        '
        Me.TSCBfont.Name = "TSCBfont"
        Me.TSCBfont.Size = New System.Drawing.Size(121, 25)
        Me.TSCBfont.ToolTipText = "Display font dialog"
        '
        'TSCBfontSize
        '
        Me.TSCBfontSize.Name = "TSCBfontSize"
        Me.TSCBfontSize.Size = New System.Drawing.Size(75, 25)
        Me.TSCBfontSize.ToolTipText = "Display font dialog"
        '
        'DecIncTSB
        '
        Me.DecIncTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DecIncTSB.Image = CType(resources.GetObject("DecIncTSB.Image"), System.Drawing.Image)
        Me.DecIncTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DecIncTSB.Name = "DecIncTSB"
        Me.DecIncTSB.Size = New System.Drawing.Size(23, 22)
        Me.DecIncTSB.Text = "ToolStripButton2"
        Me.DecIncTSB.ToolTipText = "Increase number of decimal places displayed in table"
        '
        'DecDecTSB
        '
        Me.DecDecTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DecDecTSB.Image = CType(resources.GetObject("DecDecTSB.Image"), System.Drawing.Image)
        Me.DecDecTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DecDecTSB.Name = "DecDecTSB"
        Me.DecDecTSB.Size = New System.Drawing.Size(23, 22)
        Me.DecDecTSB.Text = "ToolStripButton3"
        Me.DecDecTSB.ToolTipText = "Decrease number of decimal places displayed in table"
        '
        'fixedTSB
        '
        Me.fixedTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.fixedTSB.Image = CType(resources.GetObject("fixedTSB.Image"), System.Drawing.Image)
        Me.fixedTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.fixedTSB.Name = "fixedTSB"
        Me.fixedTSB.Size = New System.Drawing.Size(48, 22)
        Me.fixedTSB.Text = "Fix Dec"
        Me.fixedTSB.ToolTipText = "Fix the number of decimal places displayed (e.g 1.20 instead of 1.2)"
        '
        'LeadingZeroTSB
        '
        Me.LeadingZeroTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.LeadingZeroTSB.Image = CType(resources.GetObject("LeadingZeroTSB.Image"), System.Drawing.Image)
        Me.LeadingZeroTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LeadingZeroTSB.Name = "LeadingZeroTSB"
        Me.LeadingZeroTSB.Size = New System.Drawing.Size(26, 22)
        Me.LeadingZeroTSB.Text = "0.0"
        Me.LeadingZeroTSB.ToolTipText = "Display leading 0s, e.g. 0.123 instead of .123"
        '
        'zeroesTSB
        '
        Me.zeroesTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.zeroesTSB.Image = CType(resources.GetObject("zeroesTSB.Image"), System.Drawing.Image)
        Me.zeroesTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.zeroesTSB.Name = "zeroesTSB"
        Me.zeroesTSB.Size = New System.Drawing.Size(23, 22)
        Me.zeroesTSB.Text = "ToolStripButton18"
        Me.zeroesTSB.ToolTipText = "Do not display 0s in table"
        '
        'commaTSB
        '
        Me.commaTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.commaTSB.Image = CType(resources.GetObject("commaTSB.Image"), System.Drawing.Image)
        Me.commaTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.commaTSB.Name = "commaTSB"
        Me.commaTSB.Size = New System.Drawing.Size(23, 22)
        Me.commaTSB.Text = ","
        Me.commaTSB.ToolTipText = "Use commas for numbers greater than 1,000"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(147, 22)
        Me.ToolStripLabel4.Text = "Selected cells formatting"
        '
        'BoldTSB
        '
        Me.BoldTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BoldTSB.Image = CType(resources.GetObject("BoldTSB.Image"), System.Drawing.Image)
        Me.BoldTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BoldTSB.Name = "BoldTSB"
        Me.BoldTSB.Size = New System.Drawing.Size(23, 22)
        Me.BoldTSB.Text = "ToolStripButton2"
        Me.BoldTSB.ToolTipText = "Toggle bold for the selected cells"
        '
        'italicTSB
        '
        Me.italicTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.italicTSB.Image = CType(resources.GetObject("italicTSB.Image"), System.Drawing.Image)
        Me.italicTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.italicTSB.Name = "italicTSB"
        Me.italicTSB.Size = New System.Drawing.Size(23, 22)
        Me.italicTSB.Text = "ToolStripButton2"
        Me.italicTSB.ToolTipText = "Toggle italics for the selected cells"
        '
        'UnderlineTSB
        '
        Me.UnderlineTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UnderlineTSB.Image = CType(resources.GetObject("UnderlineTSB.Image"), System.Drawing.Image)
        Me.UnderlineTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UnderlineTSB.Name = "UnderlineTSB"
        Me.UnderlineTSB.Size = New System.Drawing.Size(23, 22)
        Me.UnderlineTSB.Text = "ToolStripButton2"
        Me.UnderlineTSB.ToolTipText = "Toggle underline for the selected cells"
        '
        'alignLeftTSB
        '
        Me.alignLeftTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.alignLeftTSB.Image = CType(resources.GetObject("alignLeftTSB.Image"), System.Drawing.Image)
        Me.alignLeftTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alignLeftTSB.Name = "alignLeftTSB"
        Me.alignLeftTSB.Size = New System.Drawing.Size(23, 22)
        Me.alignLeftTSB.Text = "ToolStripButton2"
        Me.alignLeftTSB.ToolTipText = "Left align selected cells"
        '
        'alignCenterTSB
        '
        Me.alignCenterTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.alignCenterTSB.Image = CType(resources.GetObject("alignCenterTSB.Image"), System.Drawing.Image)
        Me.alignCenterTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alignCenterTSB.Name = "alignCenterTSB"
        Me.alignCenterTSB.Size = New System.Drawing.Size(23, 22)
        Me.alignCenterTSB.Text = "ToolStripButton2"
        Me.alignCenterTSB.ToolTipText = "Center align selected cells"
        '
        'alignRightTSB
        '
        Me.alignRightTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.alignRightTSB.Image = CType(resources.GetObject("alignRightTSB.Image"), System.Drawing.Image)
        Me.alignRightTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.alignRightTSB.Name = "alignRightTSB"
        Me.alignRightTSB.Size = New System.Drawing.Size(23, 22)
        Me.alignRightTSB.Text = "ToolStripButton2"
        Me.alignRightTSB.ToolTipText = "Right align selected cells"
        '
        'ForeColorTSB
        '
        Me.ForeColorTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ForeColorTSB.Image = CType(resources.GetObject("ForeColorTSB.Image"), System.Drawing.Image)
        Me.ForeColorTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ForeColorTSB.Name = "ForeColorTSB"
        Me.ForeColorTSB.Size = New System.Drawing.Size(23, 22)
        Me.ForeColorTSB.Text = "ToolStripButton20"
        Me.ForeColorTSB.ToolTipText = "Select color for selected cells"
        '
        'BackCOlorTSB
        '
        Me.BackCOlorTSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BackCOlorTSB.Image = CType(resources.GetObject("BackCOlorTSB.Image"), System.Drawing.Image)
        Me.BackCOlorTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BackCOlorTSB.Name = "BackCOlorTSB"
        Me.BackCOlorTSB.Size = New System.Drawing.Size(23, 22)
        Me.BackCOlorTSB.Text = "ToolStripButton21"
        Me.BackCOlorTSB.ToolTipText = "Select background color for the selected cells"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'AutoFillData
        '
        Me.AutoFillData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AutoFillData.Image = CType(resources.GetObject("AutoFillData.Image"), System.Drawing.Image)
        Me.AutoFillData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AutoFillData.Name = "AutoFillData"
        Me.AutoFillData.Size = New System.Drawing.Size(52, 22)
        Me.AutoFillData.Text = "AutoFill"
        '
        'TestBig
        '
        Me.TestBig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TestBig.Image = CType(resources.GetObject("TestBig.Image"), System.Drawing.Image)
        Me.TestBig.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TestBig.Name = "TestBig"
        Me.TestBig.Size = New System.Drawing.Size(32, 22)
        Me.TestBig.Text = "Test"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Title = "Save File Dialog"
        '
        'ToolStripMyomlab
        '
        Me.ToolStripMyomlab.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ToolStripMyomlab.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.myomlabTSBLabel, Me.myOMlabPasteTSB, Me.copyCellTSB, Me.myOMlabPasteHelpTSB, Me.myLinkTSB, Me.ToolStripSeparator11, Me.ToolStripLabel2, Me.Dec0TSB, Me.Dec1TSB, Me.Dec2TSB, Me.Dec3TSB, Me.Dec4TSB, Me.Dec5TSB, Me.Dec6TSB, Me.ToolStripSeparator19, Me.ToolStripLabel5, Me.PreviousTSB, Me.NextFileTSB})
        Me.ToolStripMyomlab.Location = New System.Drawing.Point(0, 93)
        Me.ToolStripMyomlab.Name = "ToolStripMyomlab"
        Me.ToolStripMyomlab.Size = New System.Drawing.Size(1556, 54)
        Me.ToolStripMyomlab.TabIndex = 117
        Me.ToolStripMyomlab.Text = "ToolStrip4"
        '
        'myomlabTSBLabel
        '
        Me.myomlabTSBLabel.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.myomlabTSBLabel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.myomlabTSBLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myomlabTSBLabel.ForeColor = System.Drawing.Color.SteelBlue
        Me.myomlabTSBLabel.Name = "myomlabTSBLabel"
        Me.myomlabTSBLabel.Size = New System.Drawing.Size(43, 51)
        Me.myomlabTSBLabel.Text = "MyLab"
        Me.myomlabTSBLabel.ToolTipText = "Use the VIEW menu to hide this toolbar if yor text does not include myomlab"
        '
        'myOMlabPasteTSB
        '
        Me.myOMlabPasteTSB.Enabled = False
        Me.myOMlabPasteTSB.Image = CType(resources.GetObject("myOMlabPasteTSB.Image"), System.Drawing.Image)
        Me.myOMlabPasteTSB.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.myOMlabPasteTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.myOMlabPasteTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.myOMlabPasteTSB.Name = "myOMlabPasteTSB"
        Me.myOMlabPasteTSB.Size = New System.Drawing.Size(70, 51)
        Me.myOMlabPasteTSB.Text = "Paste From"
        Me.myOMlabPasteTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myOMlabPasteTSB.ToolTipText = "Paste from MyLab"
        '
        'copyCellTSB
        '
        Me.copyCellTSB.Image = CType(resources.GetObject("copyCellTSB.Image"), System.Drawing.Image)
        Me.copyCellTSB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.copyCellTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.copyCellTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.copyCellTSB.Name = "copyCellTSB"
        Me.copyCellTSB.Size = New System.Drawing.Size(62, 51)
        Me.copyCellTSB.Text = "Copy Cell"
        Me.copyCellTSB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.copyCellTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.copyCellTSB.ToolTipText = "Copy single cell for paste into MyLab"
        '
        'myOMlabPasteHelpTSB
        '
        Me.myOMlabPasteHelpTSB.Image = CType(resources.GetObject("myOMlabPasteHelpTSB.Image"), System.Drawing.Image)
        Me.myOMlabPasteHelpTSB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.myOMlabPasteHelpTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.myOMlabPasteHelpTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.myOMlabPasteHelpTSB.Name = "myOMlabPasteHelpTSB"
        Me.myOMlabPasteHelpTSB.Size = New System.Drawing.Size(100, 51)
        Me.myOMlabPasteHelpTSB.Text = "Paste/Copy Help"
        Me.myOMlabPasteHelpTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myOMlabPasteHelpTSB.ToolTipText = "Help for pasting from MyLab"
        '
        'myLinkTSB
        '
        Me.myLinkTSB.Image = CType(resources.GetObject("myLinkTSB.Image"), System.Drawing.Image)
        Me.myLinkTSB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.myLinkTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.myLinkTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.myLinkTSB.Name = "myLinkTSB"
        Me.myLinkTSB.Size = New System.Drawing.Size(57, 51)
        Me.myLinkTSB.Text = "Web Site"
        Me.myLinkTSB.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myLinkTSB.ToolTipText = "Open MyLab in browser"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 54)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(55, 51)
        Me.ToolStripLabel2.Text = "Decimals"
        '
        'Dec0TSB
        '
        Me.Dec0TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec0TSB.Image = CType(resources.GetObject("Dec0TSB.Image"), System.Drawing.Image)
        Me.Dec0TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec0TSB.Name = "Dec0TSB"
        Me.Dec0TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec0TSB.Text = "0"
        Me.Dec0TSB.ToolTipText = "Display 0 decimal places for all numbers in table"
        '
        'Dec1TSB
        '
        Me.Dec1TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec1TSB.Image = CType(resources.GetObject("Dec1TSB.Image"), System.Drawing.Image)
        Me.Dec1TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec1TSB.Name = "Dec1TSB"
        Me.Dec1TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec1TSB.Text = "1"
        Me.Dec1TSB.ToolTipText = "Display 1 decimal place for all numbers in table"
        '
        'Dec2TSB
        '
        Me.Dec2TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec2TSB.Image = CType(resources.GetObject("Dec2TSB.Image"), System.Drawing.Image)
        Me.Dec2TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec2TSB.Name = "Dec2TSB"
        Me.Dec2TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec2TSB.Text = "2"
        Me.Dec2TSB.ToolTipText = "Display 2 decimal places for all numbers in table"
        '
        'Dec3TSB
        '
        Me.Dec3TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec3TSB.Image = CType(resources.GetObject("Dec3TSB.Image"), System.Drawing.Image)
        Me.Dec3TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec3TSB.Name = "Dec3TSB"
        Me.Dec3TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec3TSB.Text = "3"
        Me.Dec3TSB.ToolTipText = "Display 3 decimal places for all numbers in table"
        '
        'Dec4TSB
        '
        Me.Dec4TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec4TSB.Image = CType(resources.GetObject("Dec4TSB.Image"), System.Drawing.Image)
        Me.Dec4TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec4TSB.Name = "Dec4TSB"
        Me.Dec4TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec4TSB.Text = "4"
        Me.Dec4TSB.ToolTipText = "Display 4 decimal places for all numbers in table"
        '
        'Dec5TSB
        '
        Me.Dec5TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec5TSB.Image = CType(resources.GetObject("Dec5TSB.Image"), System.Drawing.Image)
        Me.Dec5TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec5TSB.Name = "Dec5TSB"
        Me.Dec5TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec5TSB.Text = "5"
        Me.Dec5TSB.ToolTipText = "Display 5 decimal places for all numbers in table"
        '
        'Dec6TSB
        '
        Me.Dec6TSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dec6TSB.Image = CType(resources.GetObject("Dec6TSB.Image"), System.Drawing.Image)
        Me.Dec6TSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dec6TSB.Name = "Dec6TSB"
        Me.Dec6TSB.Size = New System.Drawing.Size(23, 51)
        Me.Dec6TSB.Text = "6"
        Me.Dec6TSB.ToolTipText = "Display 6 decimal places for all numbers in table"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 54)
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(57, 51)
        Me.ToolStripLabel5.Text = "Open File"
        '
        'PreviousTSB
        '
        Me.PreviousTSB.Enabled = False
        Me.PreviousTSB.Image = CType(resources.GetObject("PreviousTSB.Image"), System.Drawing.Image)
        Me.PreviousTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PreviousTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PreviousTSB.Name = "PreviousTSB"
        Me.PreviousTSB.Size = New System.Drawing.Size(88, 51)
        Me.PreviousTSB.Text = "Previous"
        Me.PreviousTSB.ToolTipText = "Open previous file (alphabetically) for currrent module"
        '
        'NextFileTSB
        '
        Me.NextFileTSB.Enabled = False
        Me.NextFileTSB.Image = CType(resources.GetObject("NextFileTSB.Image"), System.Drawing.Image)
        Me.NextFileTSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NextFileTSB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NextFileTSB.Name = "NextFileTSB"
        Me.NextFileTSB.Size = New System.Drawing.Size(67, 51)
        Me.NextFileTSB.Text = "Next"
        Me.NextFileTSB.ToolTipText = "Open next file (alphabetically) for currrent module"
        '
        'ContextMenuStripSubModels
        '
        Me.ContextMenuStripSubModels.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Submodel1ToolStripMenuItem})
        Me.ContextMenuStripSubModels.Name = "ContextMenuStripSubModels"
        Me.ContextMenuStripSubModels.Size = New System.Drawing.Size(135, 26)
        '
        'Submodel1ToolStripMenuItem
        '
        Me.Submodel1ToolStripMenuItem.Name = "Submodel1ToolStripMenuItem"
        Me.Submodel1ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.Submodel1ToolStripMenuItem.Text = "Submodel1"
        '
        'ExamplesMenuStrip
        '
        Me.ExamplesMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FdgddgfToolStripMenuItem, Me.FdggfdggfdToolStripMenuItem})
        Me.ExamplesMenuStrip.Name = "ExamplesMenuStrip"
        Me.ExamplesMenuStrip.Size = New System.Drawing.Size(136, 48)
        '
        'FdgddgfToolStripMenuItem
        '
        Me.FdgddgfToolStripMenuItem.Name = "FdgddgfToolStripMenuItem"
        Me.FdgddgfToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.FdgddgfToolStripMenuItem.Text = "fdgddgf"
        '
        'FdggfdggfdToolStripMenuItem
        '
        Me.FdggfdggfdToolStripMenuItem.Name = "FdggfdggfdToolStripMenuItem"
        Me.FdggfdggfdToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.FdggfdggfdToolStripMenuItem.Text = "fdggfdggfd"
        '
        'results
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1556, 735)
        Me.Controls.Add(Me.extraDataPanel)
        Me.Controls.Add(Me.PanelTree)
        Me.Controls.Add(Me.StatusPanelV5)
        Me.Controls.Add(Me.InstructionPanel)
        Me.Controls.Add(Me.toolstrip2)
        Me.Controls.Add(Me.ToolStripMyomlab)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "results"
        Me.Text = "POM/QM for Windows"
        Me.extraDataPanel.ResumeLayout(False)
        Me.extraDataPanel.PerformLayout()
        Me.Frames9.ResumeLayout(False)
        Me.Frames9.PerformLayout()
        Me.frames8.ResumeLayout(False)
        Me.frames8.PerformLayout()
        Me.Frames2.ResumeLayout(False)
        Me.Frames7.ResumeLayout(False)
        Me.Frames6.ResumeLayout(False)
        Me.Frames5.ResumeLayout(False)
        CType(Me.scrollTexts2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frames4.ResumeLayout(False)
        CType(Me.scrollTexts1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frames3.ResumeLayout(False)
        Me.frames3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Frames0.ResumeLayout(False)
        Me.Frames0.PerformLayout()
        Me.Frames1.ResumeLayout(False)
        Me.Frames1.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.InstructionPanel.ResumeLayout(False)
        Me.InstructionPanel.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusPanelV5.ResumeLayout(False)
        Me.StatusPanelV5.PerformLayout()
        Me.PanelTree.ResumeLayout(False)
        Me.PanelTree.PerformLayout()
        Me.toolstrip2.ResumeLayout(False)
        Me.toolstrip2.PerformLayout()
        Me.ToolStripMyomlab.ResumeLayout(False)
        Me.ToolStripMyomlab.PerformLayout()
        Me.ContextMenuStripSubModels.ResumeLayout(False)
        Me.ExamplesMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
