''' <summary>
''' Displays solution grids in up to six windows named output1 to output6, each handled by this same
''' form code, where the last character of the window's name picks its slot in the shared
''' windowIsOpen and doNotActivateWindows arrays. On activation, a window is placed in a cascade,
''' marked open, passed to results.openResultsWindow, and resized to fit its grid's columns. Closing
''' a window by the user only hides it and sets that window's do-not-activate flag. Menu items hand
''' the copy and edit-data work to the results form.
''' </summary>
Public Class outputWindow

    ''' <summary>
    ''' Returns early while solutions are being closed, when this window's do-not-activate flag is
    ''' set, or when it is already open but minimized or maximized, so that state is kept.
    ''' </summary>
    Friend Sub outputWindow_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If closingSolutions = True Then Exit Sub

        Dim myindex As Integer
        Dim s1 As Object
        s1 = rightx(sender.name, 1)

        Select Case s1
            Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                myindex = s1
            Case Else
                MsgBox("bad sendername in output1.activated")
        End Select

        If doNotActivateWindows(myindex) = True Then Exit Sub

        If windowIsOpen(myindex) = True And sender.windowstate <> FormWindowState.Normal Then Exit Sub


        ' Only output1 gets its stored height back, and it stays pinned at 0,0 and undocked
        ' instead of joining the cascade.
        If (sender.name = "output1") Then output1.height = output1Height
        Const heightMargin As Integer = 26
        Const widthMargin As Integer = 22
        Dim thisTop As Integer
        Dim thisLeft As Integer
        Dim thisDg As DataGridView
        ' Each later window sits 26 pixels lower and 22 pixels further right than the one before
        ' it; for example, output3 goes to top 52, left 44.
        thisTop = (myindex - 1) * heightMargin
        thisLeft = (myindex - 1) * widthMargin
        sender.windowstate = FormWindowState.Normal
        Application.DoEvents()
        Select Case myindex
            Case 1
                output1.Top = 0
                output1.Left = 0
                thisDg = output1.Problem
                output1.Dock = DockStyle.None
            Case 2
                output2.Top = thisTop
                output2.Left = thisLeft
                thisDg = output2.Problem
            Case 3
                output3.Top = thisTop
                output3.Left = thisLeft
                thisDg = output3.Problem
            Case 4
                output4.Top = thisTop
                output4.Left = thisLeft
                thisDg = output4.Problem
            Case 5
                output5.Top = thisTop
                output5.Left = thisLeft
                thisDg = output5.Problem
            Case 6
                output6.Top = thisTop
                output6.Left = thisLeft
                thisDg = output6.Problem
        End Select
        ' The open flag is set before results.openResultsWindow runs, so a later activation while
        ' minimized or maximized leaves the window alone.
        windowIsOpen(myindex) = True
        results.openResultsWindow((myindex))

        ' The form is made 1.1 times the total column width from totalWidthss and the grid 1.05
        ' times; a total of 600 gives a form of 660 and a grid of 630.
        If autoResizeOption Then thisDg.AutoResizeColumns()
        If myindex <> 1 Then
            ssSetGridSizes(thisDg, 1.0, 0.0, 0)
        End If
        Dim addWidth As Integer
        addWidth = totalWidthss(thisDg, 0)
        sender.width = 1.1 * addWidth
        thisDg.Width = 1.05 * addWidth
        ' Lets pending layout and paint events run before the normal state is set again and the
        ' window is shown.
        Application.DoEvents()
        sender.WindowState = FormWindowState.Normal
        sender.Show()
    End Sub
    Private Sub outputWindow_Enter(sender As Object, e As System.EventArgs) Handles Me.Enter

        If sender.Visible = True Then
            sender.bringtofront()
        End If
    End Sub
    Private Sub outputWindow_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' When the MDI parent itself is closing, the normal close goes ahead.
        If e.CloseReason = CloseReason.MdiFormClosing Then
            Exit Sub
        End If
        Dim myindex As Object
        Dim s1 As String
        s1 = sender.name
        myindex = rightx(s1, 1)
        ' The user's close is cancelled and turned into a hide. The message only appears once all
        ' six output windows and graphout are hidden.
        doNotActivateWindows(myindex) = True
        sender.hide()
        e.Cancel = True
        If output1.Visible Then Exit Sub
        If output2.Visible Then Exit Sub
        If output3.Visible Then Exit Sub
        If output4.Visible Then Exit Sub
        If output5.Visible Then Exit Sub
        If output6.Visible Then Exit Sub


        If graphout.Visible Then
            Exit Sub
        End If
        MsgBox("You have closed all of the SOLUTIONS windows. Press EDIT DATA to return to editing the data.")
    End Sub
    Private Sub outputWindow_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus

        results.toolbarEnable32(4)

    End Sub
 
    Private Sub EditDataTSM2_Click(sender As Object, e As System.EventArgs) Handles EditDataTSM2.Click

        results.handleFiles32("id_endsolve", 0)
    End Sub


    Private Sub CopySelectTSM_Click(sender As Object, e As System.EventArgs) Handles CopySelectTSM.Click

        results.CopyToolStripMenuItem_Click(sender, e)
    End Sub


    Private Sub copyTableTSM_Click(sender As Object, e As System.EventArgs) Handles copyTableTSM.Click

        results.copyTable()

    End Sub

    Private Sub CopyCurrentCellTSM_Click(sender As Object, e As System.EventArgs) Handles CopyCurrentCellTSM.Click
        ' Copies the value of the current cell in the grid returned by getActiveGrid; nothing is
        ' copied if the grid, its current cell or the cell's value is missing.
        Dim thisdg As DataGridView
        getActiveGrid(thisdg)
        If thisdg Is Nothing OrElse thisdg.CurrentCell Is Nothing OrElse thisdg.CurrentCell.Value Is Nothing Then Exit Sub
        Clipboard.SetDataObject(thisdg.CurrentCell.Value)

    End Sub

    Private Sub outputWindow_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize

        ' The control box is hidden while the form is minimized and shown again in any other
        ' state.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.ControlBox = False
        Else
            Me.ControlBox = True
        End If
    End Sub
    Private Sub Problem_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Problem.FontChanged
        ssFontToCells(Problem)
    End Sub
    Private Sub Problem_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Problem.CellDoubleClick
        ' A double-click on a cell clears the grid's current cell, which leaves no cell selected.
        sender.CurrentCell = Nothing
    End Sub
    Private Sub Problem_DoubleClick(sender As Object, e As System.EventArgs) Handles Problem.DoubleClick


        ' The grid is made 500 pixels narrower than the results form less its tree panel,
        ' scrollbars are turned on, and then the width is set again to the results width less 100.
        resizeMax(sender)
        Problem.Width = results.Width - results.PanelTree.Width - 500
        Problem.scrollbars = Windows.Forms.ScrollBars.Both
        sender.width = results.Width - 100
        Dim addWidth As Integer
        addWidth = totalWidthss(sender, 1)

    End Sub
    Public Sub resizeMax(x As DataGridView)
    End Sub
    Private Sub Problem_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Problem.KeyPress
        ' Any key typed in the grid only shows this message, since the grid is an output view and
        ' takes no input.
        MsgBox("This is an output window. You can not enter data on this window. Click on the Edit Data tool to return to editing data.")
    End Sub

    Private Sub EditDataTSM2_VisibleChanged(sender As Object, e As System.EventArgs) Handles EditDataTSM2.VisibleChanged

    End Sub

    Private Sub outputWindow_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        ' output1 is put back at the top whenever it becomes visible.
        If sender.visible = True And sender.name = "output1" Then
            sender.top = 0
        End If
    End Sub


End Class
