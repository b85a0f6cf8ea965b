' Toolbar and menu handlers on the results form that change the active MDI child's grid and the
' program's colour scheme. Widening flows from WidenTSM_Click to squeeze, which picks the active
' child's grid and zoom field, and then to squeeze2, which scales the column widths. The
' decimal-place and leading-zero handlers change shared settings (maxDecimal, leading0) and then
' call loadActiveGrid, which redraws or re-solves whichever child is active. The three colour
' routines each record the scheme in backColorType and copy one panel colour onto the form's
' controls. The remaining handlers copy text-box and radio-button values into shared fields or
' prepare the normal-distribution form.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Partial Public Class results
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Picks the mean and standard deviation for frmNormal from the current module code in yext,
    ''' and sets them before the form is shown. Any code other than FOR, PRO or STA leaves both at
    ''' 0.
    ''' </summary>
    Private Sub NORMALDISTRIBUTIONtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NORMALDISTRIBUTIONtsm.Click, NormalTSB.Click
        Select Case yext
            Case "FOR"
                Normal_mean = forenext : normal_stddev = stderr
            Case "PRO"
                Normal_mean = pnormal : normal_stddev = sqr(projvar)
            Case "STA"
                Normal_mean = statev : normal_stddev = statSampStdDev
            Case Else
                Normal_mean = 0.0 : normal_stddev = 0.0
        End Select
        frmNormal.Show()
        frmNormal.WindowState = FormWindowState.Normal
    End Sub
    Private Sub CopyDownTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copyDownTSB.Click, CopyDownTSM.Click
        dataform.copyDown()
    End Sub

    ''' <summary>
    ''' xmult 1.1 widens by 10% per click, so widths compound: 100 becomes 110, then 121. sq_type 0
    ''' makes squeeze2 scale every column.
    ''' </summary>
    Private Sub WidenTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WidenTSM.Click, expandTSB.Click
        Dim sq_type As Integer
        Dim xmult As Single : xmult = 1.1
        sq_type = 0 : squeeze(sq_type, xmult)
        Dim x_text As String
        ' squeeze has already multiplied the zoom field of the active MDI child. This block
        ' multiplies the field chosen by ActiveForm's name instead, and that form may be a
        ' different one. graphout changes nothing, and any unmatched name scales zoom1. An error
        ' here jumps to the final label and ends the sub silently.
        On Error GoTo WidenTSM_Click_Error
        Select Case LCase(ActiveForm.Name)
            Case "dataform"
                zoomD = xmult * zoomD : x_text = CStr(zoomD)
            Case "output2" : zoom2 = xmult * zoom2 : x_text = CStr(zoom2)
            Case "output3" : zoom3 = xmult * zoom3 : x_text = CStr(zoom3)
            Case "output4" : zoom4 = xmult * zoom4 : x_text = CStr(zoom4)
            Case "output5" : zoom5 = xmult * zoom5 : x_text = CStr(zoom5)
            Case "output6" : zoom6 = xmult * zoom6 : x_text = CStr(zoom6)
            Case "graphout"
            Case Else : zoom1 = xmult * zoom1 : x_text = CStr(zoom1)
        End Select
WidenTSM_Click_Exit:
        Exit Sub
WidenTSM_Click_Error:
    End Sub
    ''' <summary>
    ''' Scales the zoom field that belongs to the active MDI child and picks that child's grid for
    ''' squeeze2. For the Case Else branch x stays Nothing, so squeeze2 fails and control reaches
    ''' the fallback below. If there is no active child, reading .Name fails and also lands there.
    ''' </summary>
    Private Sub squeeze(ByVal sq_type As Integer, ByVal xmult As Single)
        Dim x_text As String
        Dim x As DataGridView
        On Error GoTo SQUEEZE_ERR_HANDLER
        Select Case LCase(ActiveMdiChild.Name)
            Case "dataform"
                zoomD = xmult * zoomD : x_text = CStr(zoomD)
                x = dataform.Problem
            Case "output1"
                zoom2 = xmult * zoom2 : x_text = CStr(zoom2)
                x = output1.Problem
            Case "output2"
                zoom2 = xmult * zoom2 : x_text = CStr(zoom2)
                x = output2.Problem
            Case "output3"
                zoom3 = xmult * zoom3 : x_text = CStr(zoom3)
                x = output3.Problem
            Case "output4"
                zoom4 = xmult * zoom4 : x_text = CStr(zoom4)
                x = output4.Problem
            Case "output5"
                zoom5 = xmult * zoom5 : x_text = CStr(zoom5)
                x = output5.Problem
            Case "output6"
                zoom6 = xmult * zoom6 : x_text = CStr(zoom6)
                x = output6.Problem
            Case "graphout" : Exit Sub
            Case Else
                zoom1 = xmult * zoom1 : x_text = CStr(zoom1)
        End Select
        squeeze2(x, sq_type, xmult)
        Exit Sub
' Resume clears the pending error so that a new handler can be installed. The retry then always
' uses dataform's grid. Any zoom field already scaled above stays scaled.
SQUEEZE_ERR_HANDLER:
        Resume SQUEEZE_RETRY
SQUEEZE_RETRY:
        On Error GoTo SQUeeze_ERROR
        Dim x1 As DataGridView
        x1 = dataform.Problem
        squeeze2(x1, sq_type, xmult)
SQUEEZE_exit:
        Exit Sub
' Reached only when the fallback grid also fails; it shows the message and exits without further
' changes.
SQUeeze_ERROR:
        Dim minst As String
        minst = "You are trying to squeeze or expand but the table is not on the active form (with the highlighted header bar)."
        MsgBox(minst, vbOKOnly, msgTitle)
        Resume SQUEEZE_exit
    End Sub
    ''' <summary>
    ''' Only sq_type 0 changes widths. Each column's Single product is stored into the Integer
    ''' Width, so 50 * 1.1 becomes 55; any other sq_type only sets readytoload and recomputes
    ''' totalWidthss.
    ''' </summary>
    Private Sub squeeze2(ByVal x As DataGridView, ByVal sq_type As Integer, ByVal xmult As Single)
        Dim i As Object
        Dim widthTotal As Object
        If sq_type = 0 Then  ' Change values of all columns
            For i = 0 To x.ColumnCount - 1
                x.Columns(i).width = xmult * x.Columns(i).width
            Next i
        End If
        readytoload = True
        ' The result of totalWidthss is assigned to a local that is never read afterwards.
        widthTotal = totalWidthss(x, 1)
    End Sub

    Private Sub optscale0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optscale0.CheckedChanged
        ' Changes are ignored until iStartEdit is True; StatNormSetup sets it.
        If Not iStartEdit Then Exit Sub
        resultsOptscale = Val(rightx(sender.name, 1))
        ' Whatever the sender's name gave, the value ends as 0 when optscale0 is checked and 1
        ' otherwise.
        If optscale0.Checked Then resultsOptscale = 0 Else resultsOptscale = 1
        Select Case yext
            Case "STA"
                StatNormSetup()
            Case "QUA"
                If submodel = 5 Then
                    Select Case resultsOptscale
                        Case 0 : Frames5.Text = "Center line (0=use mean)"
                        Case 1 : Frames5.Text = "Population standard deviation"
                    End Select
                End If
        End Select
        set_instruction("Use these option buttons to set the " & LCase(Frames0.Text), -1)
    End Sub
    ''' <summary>
    ''' Rebuilds dataform's grid for the statistics normal setup. The row count and row labels
    ''' depend on minmaxtog and on which scale option is checked.
    ''' </summary>
    Sub StatNormSetup()
        ' The first column's width is saved before ssCreate and restored afterwards, so it keeps
        ' the width in effect before the call.
        Dim col0_width As Object
        col0_width = dataform.Problem.Columns(0).Width
        ' The single-line Else If chain picks one case: minmaxtog 1 gives 3 rows, with row 3
        ' labelled for the right tail or between the cutoffs. minmaxtog 2 gives 3 rows with
        ' "Cutoff" under optscale0, or 4 rows with left and right cutoffs under optScale1. Any
        ' other minmaxtog leaves nrows and yrname unchanged.
        If minmaxtog = 1 And optscale0.Checked Then nrows = 3 : yrname(3) = "Probability to the RIGHT of the cutoff" Else If minmaxtog = 1 And optScale1.Checked Then nrows = 3 : yrname(3) = "Probability between the cutoffs" Else If minmaxtog = 2 And optscale0.Checked Then nrows = 3 : yrname(3) = "Cutoff" Else If minmaxtog = 2 And optScale1.Checked Then nrows = 4 : yrname(3) = "Left cutoff" : yrname(4) = "Right cutoff"
        ' nrows - 1 is passed, so 4 rows gives 3, with 2 columns.
        ssCreate(dataform.Problem, nrows - 1, 2)
        dataform.Problem.Columns(0).Width = col0_width
        dataform.Problem.Columns(0).HeaderText = "Parameter"
        dataform.Problem.Columns(1).HeaderText = "Value"
        ' Set before loadDataGrid so later option changes are no longer ignored.
        iStartEdit = True
        dataform.loadDataGrid()
    End Sub

    Private Sub cycleText1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cycleText1.TextChanged
        ' Val reads the leading number and gives 0 for non-numeric text ("12abc" becomes 12).
        ' cycleText1 and cycletext3 both write albunits, so the box edited last wins.
        albunits = Val(cycleText1.Text)
    End Sub

    Private Sub cycleText2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cycletext2.TextChanged
        ' Shares albtime with cycletext4; the box changed last decides the value.
        albtime = Val(Cycletext2.Text)
    End Sub

    Private Sub cycleText3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cycletext3.TextChanged
        albunits = Val(cycletext3.Text)
    End Sub

    Private Sub cycleText0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cycletext0.TextChanged
        albcyctimeunit = Val(cycletext0.Text)
    End Sub

    Private Sub cycleText4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cycletext4.TextChanged
        albtime = Val(cycletext4.Text)
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when a button is unchecked, and these handlers do not test
    ''' Checked, so an uncheck also writes that button's unit number.
    ''' </summary>
    Private Sub cycleTimeUnit1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cycleTimeUnit1.CheckedChanged
        albcyctimeunit = 1
    End Sub

    Private Sub CycleTimeUnit2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CycleTimeUnit2.CheckedChanged
        albcyctimeunit = 2
    End Sub

    Private Sub cycleTimeUnit3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cycleTimeUnit3.CheckedChanged
        albcyctimeunit = 3
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalendarTSB.Click

    End Sub

    ''' <summary>
    ''' A click on either menu strip or toolstrip writes currentproblemText into dataform's current
    ''' cell. Any error is swallowed, including the case where CurrentCell is Nothing.
    ''' </summary>
    Private Sub MenuStrip1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuStrip1.Click, ToolStripMyomlab.Click, ToolStrip1.Click
        If dataform.Visible Then
            Try
                Dim x As Integer, y As Integer, z As String
                x = dataform.Problem.CurrentCell.RowIndex : y = dataform.Problem.CurrentCell.ColumnIndex : z = currentproblemText
                dataform.problemCellUpdate(x, y, z)
            Catch
            End Try
        End If
    End Sub

    Private Sub Frame1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame1.Resize
        ' Keeps the annotation box 10 pixels narrower than its frame.
        AnnotationText.Width = Frame1.Width - 10
    End Sub

    Private Sub CopyTableWithHeadersTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyTableWithHeadersTSM.Click
        copyTable()
    End Sub
    Private Sub Version5DefaultCOlorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Version5DefaultCOlorsToolStripMenuItem.Click
        ' backColorType records the active scheme: 0 here, 1 in colorsToV4, 2 in backColorSelect.
        colorDefaultBack()
        backColorType = 0
    End Sub
    Private Sub BackgroundColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundColorToolStripMenuItem.Click
        ' The dialog result is not checked, so Cancel still applies the dialog's current colour.
        ColorDialog1.ShowDialog()
        backColorSelect(False)
    End Sub
    Private Sub Version4ColorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Version4ColorsToolStripMenuItem.Click
        colorsToV4()
    End Sub
    ''' <summary>
    ''' Switches to the older grey scheme and saves the menu strip's current colour in clrBackMenu,
    ''' which colorDefaultBack later puts back on the menus and toolstrips.
    ''' </summary>
    Sub colorsToV4()
        backColorType = 1
        Dim clr As Long : clr = -2147483633
        clrBackMenu = MenuStrip1.BackColor
        BackColor = Color.Blue
        extraDataPanel.BackColor = Color.FromArgb(238, 233, 233)
        ' Controls lists only the form's direct children. A control that rejects the colour shows
        ' its name and the loop goes on; the frames and TreeView1 are set explicitly below.
        For Each c As Control In Controls
            Try
                c.BackColor = extraDataPanel.BackColor
            Catch
                MsgBox(c.Name)
            End Try
        Next
        Frames1.BackColor = extraDataPanel.BackColor
        Frames2.BackColor = extraDataPanel.BackColor
        frames3.BackColor = extraDataPanel.BackColor
        Frames4.BackColor = extraDataPanel.BackColor
        Frames5.BackColor = extraDataPanel.BackColor
        Frames6.BackColor = extraDataPanel.BackColor
        Frames7.BackColor = extraDataPanel.BackColor
        frames8.BackColor = extraDataPanel.BackColor
        Frames9.BackColor = extraDataPanel.BackColor
        TreeView1.BackColor = extraDataPanel.BackColor
        dataform.Problem.BackgroundColor = Color.White
        dataform.BackColor = Color.White
        dataform.lblTitle.BackColor = dataform.BackColor
    End Sub
    ''' <summary>
    ''' The panel ends LightYellow, because AntiqueWhite is overwritten at once; the loop then
    ''' copies LightYellow to every direct child.
    ''' </summary>
    Sub colorDefaultBack()
        BackColor = Color.White
        backColorSave = Color.AntiqueWhite
        extraDataPanel.BackColor = Color.AntiqueWhite
        extraDataPanel.BackColor = Color.LightYellow
        For Each c As Control In Controls
            c.BackColor = extraDataPanel.BackColor
        Next
        Frames1.BackColor = extraDataPanel.BackColor
        Frames2.BackColor = extraDataPanel.BackColor
        frames3.BackColor = extraDataPanel.BackColor
        Frames4.BackColor = extraDataPanel.BackColor
        Frames5.BackColor = extraDataPanel.BackColor
        Frames6.BackColor = extraDataPanel.BackColor
        Frames7.BackColor = extraDataPanel.BackColor
        frames8.BackColor = extraDataPanel.BackColor
        Frames9.BackColor = extraDataPanel.BackColor
        TreeView1.BackColor = Color.PeachPuff
        PanelTree.BackColor = Color.PeachPuff
        dataform.Problem.BackgroundColor = Color.Cornsilk : dataform.BackColor = Color.Cornsilk
        ' Takes the grid's cell BackColor, not the BackgroundColor set on the line before.
        dataform.lblTitle.BackColor = dataform.Problem.BackColor
        ' Restores the menu colour last saved by colorsToV4.
        MenuStrip1.BackColor = clrBackMenu
        ToolStrip1.BackColor = clrBackMenu
        ToolStripMyomlab.BackColor = clrBackMenu
        toolstrip2.BackColor = clrBackMenu
        InstructionPanel.BackColor = Color.Salmon
    End Sub
    ''' <summary>
    ''' With programStart False, the dialog's colour becomes both the form colour and
    ''' backColorCustom. With True, the stored backColorCustom is reused and the form's own
    ''' BackColor is left unchanged.
    ''' </summary>
    Sub backColorSelect(ByVal programStart As Boolean)
        backColorType = 2
        If Not programStart Then Me.BackColor = ColorDialog1.Color : backColorCustom = ColorDialog1.Color
        extraDataPanel.BackColor = backColorCustom
        For Each c As Control In Controls
            c.BackColor = extraDataPanel.BackColor
        Next
        Frames1.BackColor = extraDataPanel.BackColor
        Frames2.BackColor = extraDataPanel.BackColor
        frames3.BackColor = extraDataPanel.BackColor
        Frames4.BackColor = extraDataPanel.BackColor
        Frames5.BackColor = extraDataPanel.BackColor
        Frames6.BackColor = extraDataPanel.BackColor
        Frames7.BackColor = extraDataPanel.BackColor
        frames8.BackColor = extraDataPanel.BackColor
        Frames9.BackColor = extraDataPanel.BackColor
        TreeView1.BackColor = extraDataPanel.BackColor
        dataform.Problem.BackgroundColor = Color.White
        dataform.BackColor = Color.White
        dataform.lblTitle.BackColor = Color.DarkGray

    End Sub
    Private Sub DecIncTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecIncTSM.Click, DecIncTSB.Click
        ' Keeps maxDecimal in 0..6. Each step calls setMaxDecimal and then reloads the active
        ' grid; at the limit only a message appears.
        If maxDecimal < 6 Then maxDecimal = maxDecimal + 1 : setMaxDecimal() : loadActiveGrid() Else MsgBox("6 is the maximum number of places after the decimal", , msgTitle)
    End Sub

    Private Sub DecdecTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecDecTSM.Click, DecDecTSB.Click
        If maxDecimal > 0 Then maxDecimal = maxDecimal - 1 : setMaxDecimal() : loadActiveGrid() Else MsgBox("0 is the minimum number of places after the decimal", , msgTitle)
    End Sub
    ''' <summary>
    ''' Dispatches on the exact, case-sensitive child name, unlike the LCase match in squeeze.
    ''' output1 is re-solved rather than reloaded, and any other name does nothing.
    ''' </summary>
    Private Sub loadActiveGrid()
        Select Case ActiveMdiChild.Name
            Case "dataform" : dataform.loadDataGrid()
            Case "output1" : solveCurrentModule()
            Case "output2" : loadRowOutput2()
            Case "output3" : loadRowOutput3()
            Case "output4" : loadRowOutput4()
            Case "output5" : loadRowOutput5()
            Case "output6" : loadRowOutput6()
        End Select
    End Sub

    Private Sub LeadingZeroTSM2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeadingZeroTSM2.Click, LeadingZeroTSB.Click
        ' Flips the menu item and copies its state to the toolbar button and leading0, so both
        ' controls stay in step.
        LeadingZeroTSM2.Checked = Not LeadingZeroTSM2.Checked : LeadingZeroTSB.Checked = LeadingZeroTSM2.Checked : leading0 = LeadingZeroTSM2.Checked
        loadActiveGrid()
    End Sub

    Private Sub alignLeftTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alignLeftTSB.Click, alignCenterTSB.Click, alignRightTSB.Click
        Dim g As DataGridView
        getActiveGrid(g)
        Dim tempCell As DataGridViewCell
        Dim i As Integer
        i = 0
        ' Counts the selected cells while aligning them. One handler serves all three buttons, and
        ' the sender's name chooses the alignment.
        For Each tempCell In g.SelectedCells
            i += 1
            Select Case sender.name
                Case "alignLeftTSB" : tempCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case "alignCenterTSB" : tempCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case "alignRightTSB" : tempCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End Select
        Next tempCell
        ' The headers follow only when the whole grid is selected; for example, 6 selected cells
        ' in a 3-row, 2-column grid.
        If i = g.RowCount * g.ColumnCount Then
            Select Case sender.name
                Case "alignLeftTSB" : g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case "alignCenterTSB" : g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case "alignRightTSB" : g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Uses the combo box's font name with the stored size and regular style; nothing happens when
    ''' there is no active grid.
    ''' </summary>
    Private Sub TSCBfont_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSCBfont.SelectedIndexChanged
        getActiveGrid(g)
        If g Is Nothing Then Exit Sub
        table_fontname = TSCBfont.Text
        g.font = New System.Drawing.Font(table_fontname, table_FontSize, FontStyle.Regular)
    End Sub

    Private Sub ToolStripLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLabel3.Click
        getActiveGrid(g)
        If g Is Nothing Then Exit Sub
        ' The dialog starts from the grid's font. Its result is applied without checking OK or
        ' Cancel, then the name and size are saved and shown in the toolbar boxes.
        FontDialog1.Font = g.font
        FontDialog1.ShowDialog()
        g.font = FontDialog1.Font
        table_FontSize = FontDialog1.Font.Size
        table_fontname = FontDialog1.Font.Name
        TSCBfont.Text = table_fontname
        TSCBfontSize.Text = table_FontSize

    End Sub

End Class
