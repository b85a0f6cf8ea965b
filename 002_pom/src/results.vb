' Partial declaration of a designer-generated Windows form, holding its menu items, toolbar
' buttons, examples context menu and TreeView, plus public flags, counters and strings for the
' rest of the class, and one private timer shared by every instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class results
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the partial class attach to these controls' events with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents LabelsOnToolsOnToolbarsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TutorialsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TestBig As System.Windows.Forms.ToolStripButton
    Friend WithEvents Paste2tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BOM As System.Windows.Forms.TreeView
    Friend WithEvents FormatToolbarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenTextTSM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExampleTSB As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExamplesMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FdgddgfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FdggfdggfdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private ErrorBOM As Boolean
    Public chapName As String

    Public isLaptop As Boolean
    Public testAll As Boolean
    Public aboutToLoad As Boolean
    Public settingUpData As Boolean
    Public nodeIsModel As Boolean
    Public lastTool As String
    Public atLoad As Boolean

    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until assigned or ReDim'd, and no shown code
    ''' ties its length to the counters below.
    ''' </summary>
    Public filenames() As String
    Public filenumber As Integer
    Public number_of_files As Integer

    ''' <summary>
    ''' Typed As Object, so it can hold any value.
    ''' </summary>
    Public quickmod As Object
    Public oldmessage As String
    Public iteration As Integer
    ''' <summary>
    ''' Both noloop and noloopsize are typed As Object, not only the second.
    ''' </summary>
    Public noloop, noloopsize As Object
    Public modulesindex As Integer
    Public yexpmes As String
    Public yexp_permanent As String
    Public currentModuleNumber As Object

    Public iStopTimer As Boolean
    Private wasError As Boolean
    ''' <summary>
    ''' Shared, so one timer instance is common to every results form rather than one per form.
    ''' </summary>
    Private Shared _timer As Timer

End Class
