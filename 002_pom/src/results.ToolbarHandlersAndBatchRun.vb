' These handlers connect the results form's menus and toolbars to shared program state: the time
' unit, the text and fill colours of the selected grid cells or the graph window, the font and
' zoom, toolbar labels, and menu items on dataform that mirror this form's menu. Most handlers
' first call getActiveGrid to fill g with the grid in use. When g is Nothing they act on the
' graphout child window if it is active. Module-wide values such as yext, timeunit and the zoom
' factors are read and written directly. bigtest builds a list of file names with Dir and passes
' each full path to handleFiles32 with -999, where the toolbar buttons pass command strings with
' 0.
Partial Public Class results
    Inherits System.Windows.Forms.Form

    Private Sub ComboTimeUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTimeUnit.SelectedIndexChanged
        ' While iStartEdit is False the handler exits before anything changes, so the combo being
        ' filled or set does not rewrite timeunit or the grid header.
        If iStartEdit = False Then Exit Sub
        timeunit = ComboTimeUnit.SelectedIndex
        ' Only the BAL module renames a grid column; WAI and any other value skip straight to the
        ' instruction text.
        Select Case yext
            Case "BAL"
                Dim n
                Dim tname As String
                tname = ComboTimeUnit.Items(timeunit)
                n = Len(tname)
                ' Capitalises the first letter and keeps the rest, e.g. "minutes" (n = 7) becomes
                ' "M" plus the last 6 characters "inutes", giving "Minutes".
                tname = UCase(leftx(tname, 1)) + rightx(tname, n - 1)
                dataform.Problem.Columns.Item(1).HeaderText = tname
                ' SelectedIndex counts from 0 but albtasktimeunit counts from 1, so index 2 stores
                ' 3.
                albtasktimeunit = timeunit + 1
                ' Keeps ycname(1) equal to the header text just written to column 1.
                ycname(1) = tname
            Case "WAI"
        End Select

        instruction = "Use these option buttons to set the " + LCase(Frames6.Text)
    End Sub


    Private Sub Frame1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame1.SizeChanged

    End Sub

    Private Sub Frame1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Frame1.VisibleChanged
        ' Each time the frame is shown or hidden, the annotation box is stretched to the frame's
        ' width and both are enabled.
        AnnotationText.Width = Frame1.Width
        AnnotationText.Enabled = True
        Frame1.Enabled = True
    End Sub

    Private Sub TitleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TitleToolStripMenuItem.Click
        Call changeTitle()
    End Sub
    ''' <summary>
    ''' Opens Create modally with its OK and Cancel buttons shown and call_create False, then copies
    ''' Text3 into dataform's title after the dialog closes, without checking which button closed
    ''' it.
    ''' </summary>
    Public Sub changeTitle()
        call_create = False
        Create.btnOK.Visible = True
        Create.btnCancelTitle.Visible = True
        Create.ShowDialog()
        dataform.lblTitle.Text = Create.Text3.Text
    End Sub
    Private Sub CopyAnswerTSB_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim ActiveGrid As System.Windows.Forms.DataGridView
        Call getActiveGrid(ActiveGrid)
        Clipboard.SetDataObject(ActiveGrid.CurrentCell.Value)
    End Sub


    Private Sub ForeColorTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForeColorTSB.Click
        Dim c As Color
        ' g is filled by getActiveGrid. When it is Nothing no grid is active, and only a graphout
        ' child window is handled.
        Call getActiveGrid(g)
        If g Is Nothing Then
            If ActiveMdiChild.Name = "graphout" Then
                ColorDialog1.ShowDialog()
                c = ColorDialog1.Color
                ' The colour is kept both as separate R, G and B values and, two lines down,
                ' packed by RGB into graph_forecolor before the graph is rebuilt.
                colorForeGraphR = c.R
                colorForeGraphG = c.G
                colorForeGraphB = c.B
                graphout.Button3.Visible = True
                graphout.Button3.Enabled = True
                graph_forecolor = RGB(colorForeGraphR, colorForeGraphG, colorForeGraphB)
                graphout.graphsetup()
                ' Pending window events are processed before the LIN module's graph is set up a
                ' second time.
                Application.DoEvents()
                If yext = "LIN" Then graphout.graphsetup()

            End If
        Else
            Dim cell
            ColorDialog1.ShowDialog()
            c = ColorDialog1.Color
            ' Every selected cell of the active grid gets the colour, not just the current cell.
            For Each cell In g.SelectedCells
                cell.style.forecolor = c
            Next
        End If
    End Sub

    Private Sub BackColorTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackCOlorTSB.Click
        Dim c As Color
        ' Same pattern as the foreground handler, but for the graph only the R, G and B values are
        ' stored; no packed colour is built here.
        Call getActiveGrid(g)
        If g Is Nothing Then
            If ActiveMdiChild.Name = "graphout" Then
                ColorDialog1.ShowDialog()
                c = ColorDialog1.Color
                colorBackGraphR = c.R
                colorBackGraphG = c.G
                colorBackGraphB = c.B
                graphout.Button2.Visible = True
                graphout.Button2.Enabled = True
                graphout.graphsetup()
            End If
        Else
            Dim cell
            ColorDialog1.ShowDialog()
            c = ColorDialog1.Color
            For Each cell In g.SelectedCells
                cell.style.backcolor = c
            Next
        End If
    End Sub

    Private Sub rInstructionv5_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rInstructionv5.ForeColorChanged
        ' A black foreground gets a salmon background; any other foreground colour gets white.
        If rInstructionv5.ForeColor = Color.Black Then
            rInstructionv5.BackColor = Color.Salmon

        Else
            rInstructionv5.BackColor = Color.White
        End If

    End Sub
    Private Sub myomlabTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myomlabTSB.Click


        ' Flips the checked state, then shows or hides the related toolbar and menu item to match
        ' it.
        myomlabTSB.Checked = Not (myomlabTSB.Checked)
        ToolStripMyomlab.Visible = myomlabTSB.Checked
        MYOMLABtsm.Visible = myomlabTSB.Checked
    End Sub
    Private Sub myomlabTSBLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myomlabTSBLabel.Click
        MsgBox("If your textbook does not include MyLab you can go to the VIEW menu to hide this toolbar")
    End Sub
    Private Sub TSCBfontSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSCBfontSize.SelectedIndexChanged
        Call getActiveGrid(g)
        If g Is Nothing Then Exit Sub
        ' Only the size comes from the combo; the name stays table_fontname and the style is reset
        ' to regular on every change.
        table_FontSize = Val(TSCBfontSize.Text)
        g.font = New Font(table_fontname, table_FontSize, FontStyle.Regular)
    End Sub

    Private Sub TSCBfont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSCBfont.Click
    End Sub

    Private Sub InsertRowsTSM_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertRowsTSM.EnabledChanged
        ' The toolbar button and dataform's menu item follow this menu item's enabled state, so
        ' all three stay in step.
        insertRowTSB.Enabled = InsertRowsTSM.Enabled
        dataform.insertRowTSM.Enabled = InsertRowsTSM.Enabled
    End Sub
    Private Sub InsertColumnsTSM_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertColumnsTSM.EnabledChanged
        insertColTSB.Enabled = InsertColumnsTSM.Enabled
        dataform.InsertColumnTSM.Enabled = InsertColumnsTSM.Enabled
    End Sub
    Private Sub DeleteRowsTSM_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteRowsTSM.EnabledChanged
        ' For deletes only dataform's menu item is mirrored; no toolbar button is set here.
        dataform.deleteRowTSM.Enabled = DeleteRowsTSM.Enabled
    End Sub
    Private Sub DeleteColumnsTSM_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteColumnsTSM.EnabledChanged
        dataform.deleteColTSM.Enabled = DeleteColumnsTSM.Enabled
    End Sub



    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyCellTSB.Click
        Dim ActiveGrid As System.Windows.Forms.DataGridView
        Call getActiveGrid(ActiveGrid)
        ' Exits when no grid is active, before CurrentCell is read.
        If ActiveGrid Is Nothing Then Exit Sub
        Clipboard.SetDataObject(ActiveGrid.CurrentCell.Value)
    End Sub
    Private Sub NextFileTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextFileTSB.Click
        ' handleFiles32 takes a command string and 0 here; bigtest passes a file path and -999.
        Call handleFiles32("id_nextfile", 0)
    End Sub
    Private Sub PreviousTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousTSB.Click
        Call handleFiles32("id_previous", 0)
    End Sub
    Private Sub FONTtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FONTtsm.Click
        ' The dialog opens on the font currently named in the two combos, and only an OK result
        ' writes the chosen name and size back.
        FontDialog1.Font = New Font(TSCBfont.Text, Val(TSCBfontSize.Text))
        If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TSCBfont.Text = FontDialog1.Font.Name
            TSCBfontSize.Text = FontDialog1.Font.Size
        End If
    End Sub

    Private Sub squeezeTSM_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles squeezeTSM.Click
        ' ss shrinks by 10% per click: squeeze is applied first, then the active form's zoom
        ' factor is multiplied, so 1.0 becomes 0.9, then 0.81 after a second click.
        Dim ss = 0.9
        Call squeeze(0, ss)
        ' Any error from here on, such as no active form to read a name from, jumps to the label
        ' at End Sub and skips the zoom bookkeeping.
        On Error GoTo 1
        Dim name As String
        name = LCase(ActiveForm.Name)
        Select Case name
            Case "dataform"
                zoomD = ss * zoomD
            Case "output2"
                zoom2 = ss * zoom2
            Case "output3"
                zoom3 = ss * zoom3
            Case "output4"
                zoom4 = ss * zoom4
            Case "output5"
                zoom5 = ss * zoom5
            Case "output6"
                zoom6 = ss * zoom6
            ' graphout has no zoom factor of its own; any other unlisted form name updates zoom1.
            Case "graphout"
                Exit Sub
            Case Else
                zoom1 = ss * zoom1
        End Select
1:  End Sub



    Private Sub LabelsOnToolsOnToolbarsToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelsOnToolsOnToolbarsToolStripMenuItem.CheckedChanged

    End Sub
    Private Sub LabelsOnToolsOnToolbarsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelsOnToolsOnToolbarsToolStripMenuItem.Click
        ' The checked state is toggled here, and every item on both toolbars is then set to match
        ' it.
        LabelsOnToolsOnToolbarsToolStripMenuItem.Checked = Not LabelsOnToolsOnToolbarsToolStripMenuItem.Checked

        Dim tsb, tsm
        For Each tsb In ToolStrip1.Items
            If LabelsOnToolsOnToolbarsToolStripMenuItem.Checked = False Then
                tsb.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                tsb.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
        Next

        For Each tsm In ToolStripMyomlab.Items

            If LabelsOnToolsOnToolbarsToolStripMenuItem.Checked = False Then
                tsm.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                ' When labels are turned on, items whose names start with "Dec" keep their current
                ' style; turning labels off makes them image-only like the rest.
                If leftx(tsm.name, 3) <> "Dec" Then
                    tsm.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                End If
            End If
        Next
    End Sub
    Private Sub endSolveTSB_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles endSolveTSB.VisibleChanged
        ' The menu text reads "EDIT TREE" only for the DEC module with submodel 3, and the item is
        ' shown exactly when endSolveTSB is.
        If yext = "DEC" And submodel = 3 Then
            EditDecTreeTSM.Text = "EDIT TREE"
        Else
            EditDecTreeTSM.Text = "EDIT DATA"
        End If
        EditDecTreeTSM.Visible = endSolveTSB.Visible
    End Sub
    Private Sub solveTSB_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles solveTSB.EnabledChanged
        SolveDecTreeTSM.Enabled = solveTSB.Enabled
    End Sub
    Private Sub solveTSB_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles solveTSB.VisibleChanged
        SolveDecTreeTSM.Visible = solveTSB.Visible
    End Sub

    ''' <summary>
    ''' One handler paints a border for all listed frames. It draws only when the repaint region
    ''' starts at the top, and every frame uses Frames1's height.
    ''' </summary>
    Private Sub Frames1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Frame1.Paint, Frames1.Paint, Frames2.Paint, frames3.Paint, Frames0.Paint, frames8.Paint, Frames7.Paint, Frames6.Paint, Frames5.Paint, Frames4.Paint, Frames9.Paint
        ' Draw on the perimeter.
        Select Case e.ClipRectangle.Top
            Case 0
                Dim other As Integer = Frames1.Height - 1

                ' Top.
                e.Graphics.DrawRectangle(System.Drawing.Pens.DarkGray, e.ClipRectangle.Left, e.ClipRectangle.Top, e.ClipRectangle.Width - 1, other)

                ' Bottom.
                e.Graphics.DrawRectangle(System.Drawing.Pens.DarkGray, e.ClipRectangle.Left, e.ClipRectangle.Top + 15, e.ClipRectangle.Width - 1, other)


        End Select
    End Sub
    ''' <summary>
    ''' isLaptop becomes False only for NoSystemBattery; any other status, including Unknown, sets
    ''' True. If reading the status throws, isLaptop keeps its previous value.
    ''' </summary>
    Public Sub checkDeviceType()
        Try
            Dim ps As System.Windows.Forms.PowerStatus = System.Windows.Forms.SystemInformation.PowerStatus
            Dim chargeStatus As String = ps.BatteryChargeStatus.ToString()
            Dim str As String = chargeStatus

            Select Case str
                Case "NoSystemBattery"
                    isLaptop = False
                Case Else
                    isLaptop = True

            End Select
        Catch ex As Exception
        End Try
    End Sub
    Private Sub WebSiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim videoName As String = "https://youtu.be/gFMQo1CauBE"
        System.Diagnostics.Process.Start(videoName)
    End Sub
    Private Sub MP4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim graphicsName As String
        graphicsName = "C:\Quanenor\Develop\v5Camtasia\screenComponents\ScreenComponents.mp4"

        System.Diagnostics.Process.Start(graphicsName)
    End Sub

    Private Sub TutorialsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TutorialsToolStripMenuItem.Click
        frmTutorials.Show()
    End Sub
    ''' <summary>
    ''' Runs a batch of files through handleFiles32. It sets the window flags first, then maximises
    ''' the form.
    ''' </summary>
    Public Sub bigtest(ByVal doAll As Boolean)
        Dim i, n As Integer
        Dim aList(1000) As String
        openAsSolved = True
        openAsSolved = False
        dropWindow = False
        showfrmOutputs = False
        openAllWindows = True
        WindowState = FormWindowState.Maximized
        testAll = False
        If doAll = True Then
            testAll = True
            ' With doAll, every normal file in the folder is listed, whatever its extension;
            ' otherwise a module must be selected and only files ending in its extension are
            ' listed.
            fName = Dir(fileLocation + "\", FileAttribute.Normal)
            ' Dir with no arguments returns the next match and "" when none are left; names are
            ' stored from index 1, so i ends as the count.
            Do Until fName = ""
                i = i + 1
                aList(i) = fName
                fName = Dir()
            Loop
        Else
            If yext = "" Then
                MsgBox("You need to select a module")
                Exit Sub
            End If
            ' Adds a backslash only when fileLocation lacks one, so the pattern has exactly one
            ' separator.
            If rightx(fileLocation, 1) = "\" Then
                fName = Dir(fileLocation + "*." + yext, FileAttribute.Normal)
            Else
                fName = Dir(fileLocation + "\*." + yext, FileAttribute.Normal)
            End If
            Do While fName <> ""
                i = i + 1
                aList(i) = fName
                fName = Dir()
            Loop

        End If
        ' If no files matched, i is 0 and the loop does not run; each name is joined to the folder
        ' with the same separator check.
        For n = 1 To i

            If rightx(fileLocation, 1) = "\" Then
                Call handleFiles32(fileLocation + aList(n), -999)
            Else
                Call handleFiles32(fileLocation + "\" + aList(n), -999)
            End If
        Next
        ' Clears the flag again after the batch.
        openAsSolved = False

    End Sub

    Private Sub Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestBig.Click
        Call bigtest(True)
        ' Shown after bigtest returns, which happens only once all listed files have been passed
        ' to handleFiles32.
        MsgBox("testing is finished")
    End Sub

    Private Sub Paste2tsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Paste2tsm.Click
        dataform.paste()
    End Sub

    Private Sub PanelTree_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanelTree.Resize
        ' The tree fills the panel from its own top down to the panel's bottom, and BOM is kept
        ' the same height.
        TreeView1.Height = PanelTree.Height - TreeView1.Top
        BOM.Height = TreeView1.Height
    End Sub


End Class
