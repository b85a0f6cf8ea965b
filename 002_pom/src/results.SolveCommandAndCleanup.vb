' Drives the results form's Solve, Step, Cancel and End Solve commands and the return to the data
' screen. solve picks an action from Index, toggles the toolbar and menu items, and hands the work
' to startsolve, run_POMQM_module, slvTransOut or slvLinOut. checkExtraOutput2 then rebuilds the
' Window menu and opens a minimized output form for each non-empty caption (cap2 to cap6,
' capgraph). cleanup_results hides those same forms and only afterwards clears the captions. The
' routines share form-level state: yext, the caption strings, stepwaspushed, firsttimethru,
' cancel_was_pushed and istep.
Option Strict Off
Option Explicit On
imports pom.myUtilities
imports pom.myUtilities2

Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 3 enters step mode, 4 leaves it, 1 starts a solve or requests a cancel, and 2 advances
    ''' one intermediate step. errorfound is set only by dataChecker in case 1.
    ''' </summary>
    Public Sub solve(ByVal Index As Integer, ByRef errorfound As Boolean)
        ' These flags are reset on every call, even when Index matches no case.
        multiple_solutions = False
        Finish = False
        Select Case Index
            Case 3
                i_iterate = 0
                StatusBarLabel2.Text = "Solution Screen"
                stepwaspushed = False
                SOLVETSM.Text = "&Solve"
                solveTSB.Text = "&Solve"

                STEPTSM.Enabled = False
                stepTSB.Enabled = False

                SOLVETSM.Visible = False
                solveTSB.Visible = False

                endSolvetsm.Visible = True
                endSolveTSB.Visible = True

                ' Only TRA and LIN start step mode here; for any other yext, only the toolbar and
                ' menu changes above are made.
                Select Case yext
                    Case "TRA"
                        ' firsttimethru makes the next Step press (Index 2) take its first-time
                        ' branch, which calls startsolve(2).
                        firsttimethru = True
                        stepwaspushed = False
                        run_POMQM_module(1)
                        Exit Sub
                    Case "LIN"
                        unloadinggraph = False
                        ' stepwaspushed was cleared above, so this call is not skipped; it shows
                        ' windows for whatever captions are currently set, and the second call
                        ' shows them again after cap2 and cap3 are assigned.
                        checkExtraOutput2()
                        istep = 0
                        firsttimethru = True
                        cap2 = "Ranging"
                        If Taylor Then
                            cap3 = "Original Problem w/answers"
                        Else
                            cap3 = "Solution list"
                        End If
                        checkExtraOutput2()
                        run_POMQM_module(1)
                        Exit Sub
                End Select
            ' Restores the Solve controls that case 3 hid, then runs the end-of-solve handling.
            Case 4
                SOLVETSM.Visible = True
                solveTSB.Visible = True

                endSolvetsm.Visible = False
                endSolveTSB.Visible = False

                gosubEndSolve()

                toolbarEnable32(5)
                Exit Sub
            Case 1
                'LP QM MULTIPLE OBJ
                stepwaspushed = False
                cancel_was_pushed = False
                ' The menu text works as the toggle: "&Solve" starts a solve and changes the text
                ' to "&Cancel", and a later call while it reads "&Cancel" only sets
                ' cancel_was_pushed.
                Select Case SOLVETSM.Text
                    Case "&Solve"

                        ' On a data error the routine returns before the cursor, toolbar or menu
                        ' text change, so the command still reads "&Solve".
                        dataChecker(errorfound)
                        If errorfound Then
                            Exit Sub
                        End If

                        ' The wait cursor and DoEvents let the form repaint before the solve may
                        ' run for a long time.
                        Cursor.Current = Cursors.WaitCursor
                        Application.DoEvents()

                        toolbarEnable32(4)

                        SOLVETSM.Text = "&Cancel"
                        solveTSB.Text = "&Cancel"
                        solveTSB.Enabled = True

                        oldmessage = rInstructionv5.Text

                        ' The step controls stay enabled for MAT during a solve.
                        If yext <> "MAT" Then
                            stepTSB.Enabled = False
                            STEPTSM.Enabled = False
                        End If

                        unloadinggraph = False
                        solution_error = False
                        StatusBarLabel2.Text = "Solution Screen"

                        startsolve(1)
                        ' cancel_was_pushed is cleared at the top of case 1 and set by the
                        ' "&Cancel" branch or by a solution error, so here it reflects a cancel
                        ' made during startsolve or a solve that stopped.
                        If cancel_was_pushed Then

                            set_instruction("The CANCEL button was pushed", -1)
                            gosubEndSolve()
                            toolbarEnable32(5)

                        End If

                        ' The text goes back to "&Solve" once startsolve returns, whether the
                        ' solve finished or was cancelled.
                        SOLVETSM.Text = "&Solve"
                        solveTSB.Text = "&Solve"

                    Case "&Cancel"
                        cancel_was_pushed = True
                End Select

            Case 2 'Intermediate Step
                ' The highlight is set for every yext, including MAT, which does nothing else in
                ' this case.
                rInstructionv5.BackColor = Color.MistyRose

                Select Case yext
                    Case "MAT"
                        'Handle Matrix
                    Case Else
                        ' The first Step press after case 3 runs startsolve(2) and turns Solve
                        ' into Finish; each later press takes the Else branch and produces the
                        ' next step's output.
                        If firsttimethru Then
                            stepwaspushed = True
                            ' iteration is increased only on the first step press in this routine.
                            iteration = iteration + 1
                            SOLVETSM.Text = "&Finish"
                            solveTSB.Text = "&Finish"
                            SOLVETSM.Enabled = True
                            solveTSB.Enabled = True
                            startsolve(2)
                            firsttimethru = False
                            StatusBarLabel2.Text = "Intermediate Step Screen"

                            If yext = "TRA" Then
                                rInstructionv5.Text = "Select a column to enter"
                            End If

                        Else
                            'Handle Transpo and Linear Prgmng not Taylor
                            Select Case yext
                                Case "TRA"

                                    istep = 2
                                    solvePOM.slvTransOut()

                                    'deselect all cells
                                    For irow As Integer = 0 To output1.Problem.RowCount - 1
                                        For icol As Integer = 0 To output1.Problem.ColumnCount - 1
                                            output1.Problem(icol, irow).Selected = False
                                        Next icol
                                    Next irow

                                    ' The sign of transDualMin chooses the message: negative means
                                    ' a cell can still enter, zero means optimal with alternate
                                    ' optima, positive means the unique optimum; only the first
                                    ' two cases highlight a cell.
                                    If transDualMin < 0 Then
                                        'Dont forget that Problem includes ColHead top left col, which has no col head
                                        'select row = transrowselect minus 1
                                        output1.Problem(transColSelect, transRowSelect - 1).Selected = True
                                        rInstructionv5.Text = "Select a cell to enter"
                                    ElseIf transDualMin = 0 Then
                                        'select row = transrowselect minus 1
                                        output1.Problem(transColSelect, transRowSelect - 1).Selected = True
                                        rInstructionv5.Text = "You have reached an optimal solution. More than one optimal solution exists"
                                    ElseIf transDualMin > 0 Then
                                        rInstructionv5.Text = "You have reached the (unique) optimal solution"
                                    End If
                                    rInstructionv5.BackColor = Color.MistyRose
                                Case "LIN"
                                    istep = 2
                                    solvePOM.slvLinOut()

                                    ' Setting 1 and then the saved value leaves zoom1 unchanged;
                                    ' any effect comes only from the assignments themselves.
                                    Dim tempvar = zoom1

                                    zoom1 = 1
                                    zoom1 = tempvar
                            End Select
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Hides Window menu entries 2 to 7 and labels entry 1, then numbers each shown entry in order.
    ''' For example, with cap2 empty and cap3 set, cap3 gets "&amp;2 ".
    ''' </summary>
    Public Sub checkExtraOutput2()

        'check skip this if lin step was pushed
        If yext = "LIN" And stepwaspushed = True Then Exit Sub
        If yext = "TRA" And stepwaspushed = True Then Exit Sub

        'Display other results windows
        Dim iwindow As Int32

        ' iwindow starts at 0, so the main results entry is always number 1.
        iwindow = iwindow + 1

        cap1 = "&1 " & modname & " results"

        WINDOW2TSM.Visible = False
        WINDOW3TSM.Visible = False
        WINDOW4TSM.Visible = False
        WINDOW5TSM.Visible = False
        WINDOW6TSM.Visible = False
        WINDOW7TSM.Visible = False

        WINDOW1TSM.Text = cap1
        WINDOW1TSM.Visible = True

        If cap2 <> "" Then

            iwindow = iwindow + 1
            Dim sIteration As String
            ' Str puts a leading space before a positive number and Trim removes it: 2 gives " 2",
            ' then "2", then "&2 ".
            sIteration = "&" & Trim(Str(iwindow)) & " "

            ' For MAT, output2 keeps its existing text and title, and only the menu entry changes.
            If yext <> "MAT" Then
                output2.Text = cap2

                output2.lblTitle.Text = yptitle

            End If

            WINDOW2TSM.Text = sIteration & cap2
            WINDOW2TSM.Visible = True
            WINDOW2TSM.ToolTipText = cap2Des

            ' Each form is set to minimized before Show, and DoEvents lets pending messages run
            ' first.
            output2.WindowState = FormWindowState.Minimized

            Application.DoEvents()

            output2.Show()
            ' Mono raises Activated at a window's first Show but not always when it is shown again, so
            ' a window its Activated handler has not opened for this solve is opened here.
            If Not windowIsOpen(2) Then output2.outputWindow_Activated(output2, EventArgs.Empty)

        End If

        If cap3 <> "" Then

            iwindow = iwindow + 1
            Dim sIteration As String
            sIteration = "&" & Trim(Str(iwindow)) & " "

            output3.Text = cap3
            output3.lblTitle.Text = yptitle

            WINDOW3TSM.Text = sIteration & cap3
            WINDOW3TSM.Visible = True
            WINDOW3TSM.ToolTipText = cap3Des

            output3.WindowState = FormWindowState.Minimized

            Application.DoEvents()

            output3.Show()
            If Not windowIsOpen(3) Then output3.outputWindow_Activated(output3, EventArgs.Empty)

        End If

        If cap4 <> "" Then
            iwindow = iwindow + 1
            Dim sIteration As String
            sIteration = "&" & Trim(Str(iwindow)) & " "

            output4.Text = cap4
            output4.lblTitle.Text = yptitle

            WINDOW4TSM.Text = sIteration & cap4
            WINDOW4TSM.Visible = True
            WINDOW4TSM.ToolTipText = cap4Des

            output4.WindowState = FormWindowState.Minimized

            Application.DoEvents()

            output4.Show()
            If Not windowIsOpen(4) Then output4.outputWindow_Activated(output4, EventArgs.Empty)

        End If

        If cap5 <> "" Then
            iwindow = iwindow + 1
            Dim sIteration As String
            sIteration = "&" & Trim(Str(iwindow)) & " "

            output5.Text = cap5
            output5.lblTitle.Text = yptitle

            WINDOW5TSM.Text = sIteration & cap5
            WINDOW5TSM.Visible = True
            WINDOW5TSM.ToolTipText = cap5Des

            output5.WindowState = FormWindowState.Minimized

            Application.DoEvents()

            output5.Show()
            If Not windowIsOpen(5) Then output5.outputWindow_Activated(output5, EventArgs.Empty)

        End If

        If cap6 <> "" Then
            iwindow = iwindow + 1
            Dim sIteration As String
            sIteration = "&" & Trim(Str(iwindow)) & " "

            output6.Text = cap6
            output6.lblTitle.Text = yptitle

            WINDOW6TSM.Text = sIteration & cap6
            WINDOW6TSM.Visible = True
            WINDOW6TSM.ToolTipText = cap6Des

            output6.WindowState = FormWindowState.Minimized

            Application.DoEvents()

            output6.Show()
            If Not windowIsOpen(6) Then output6.outputWindow_Activated(output6, EventArgs.Empty)

        End If

        ' Both graphout.Text and the WINDOW7TSM text are assigned twice, and the later assignment
        ' wins; the form shown is graphoutDummy, not graphout.
        If capgraph <> "" Then
            iwindow = iwindow + 1
            Dim sIteration As String
            sIteration = "&" & Trim(Str(iwindow)) & " "

            graphout.Text = sIteration & capgraph

            graphout.Text = capgraph

            WINDOW7TSM.Text = sIteration & cap6
            WINDOW7TSM.Visible = True
            WINDOW7TSM.Text = sIteration & capgraph
            graphoutDummy.Text = capgraph

            graphoutDummy.WindowState = FormWindowState.Minimized

            Application.DoEvents()

            graphoutDummy.Show()

        End If


    End Sub

    ''' <summary>
    ''' Returns from results to the data screen by re-enabling input frames, hiding the result forms
    ''' and resetting the solve flags.
    ''' </summary>
    Private Sub cleanup_results(ByVal showData As Boolean)

        istep = 0

        Dim grp As GroupBox
        grp = Frames1
        With grp
            ' Only visible frames are re-enabled; hidden frames keep their current Enabled state.
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = Frames2
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = frames3
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = Frames4
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = Frames5
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = Frames6
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = Frames7
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = frames8
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        grp = Frames9
        With grp
            If .Visible Then
                .Enabled = True
            End If
        End With

        ' Frames7 is enabled by the step above and then hidden here; the layout call runs only
        ' when Frames7 had been visible.
        If Frames7.Visible Then
            Frames7.Enabled = False
            Frames7.Visible = False
            setFramesSizePosition()
        End If


        readytoload = False
        readytoload2 = False
        readytoload3 = False
        readytoload4 = False
        readytoload5 = False
        readytoload6 = False

        ' As an Integer, -1 is True in VB, so backtodata is raised only while run_POMQM_module(2)
        ' runs and is then set False.
        backtodata = -1
        startSolving = False

        If capgraph <> "" Then

            ' On Error Resume Next stays in effect for the rest of the procedure, so an error in
            ' any later statement moves on to the next one.
            On Error Resume Next

            graphout.Hide()
            graphoutDummy.Hide()

        End If

        Dim r As Int32
        ' The flags for all six result windows are raised before any of them is hidden.
        For r = 1 To 6 Step 1
            doNotActivateWindows(r) = True
        Next

        output1.Hide()
        System.Windows.Forms.Application.DoEvents()

        ' Each form is hidden only when its caption is set, so the captions have to be cleared
        ' after these calls and not before.
        If cap2 <> "" Then
            output2.Hide()
        End If

        If cap3 <> "" Then
            output3.Hide()
        End If

        If cap4 <> "" Then
            output4.Hide()
        End If

        If cap5 <> "" Then
            output5.Hide()
        End If

        If cap6 <> "" Then
            output6.Hide()
        End If

        If capgraph <> "" Then
            graphout.Hide()
            graphoutDummy.Hide()
        End If

        ' With the captions empty, checkExtraOutput2 shows no extra windows until new captions are
        ' assigned.
        cap2 = ""
        cap3 = ""
        cap4 = ""
        cap5 = ""
        cap6 = ""
        capgraph = ""

        run_POMQM_module(2) 'continue

        backtodata = False
        iStartEdit = True
        ' For this FOR case, rows 1 to nrows of column 2 in a are refilled from xdata.
        If yext = "FOR" And submodel = 1 And method = 5 Then
            For r = 1 To nrows
                a(r, 2) = xdata(r)
            Next r
        End If
        ' When TRA used a dummy column, the saved name in coltemp is put back as the last column
        ' name.
        If yext = "TRA" And dummycol Then
            ycname(ncols) = coltemp
        End If

        StatusBarLabel2.Text = "Data Screen"

        ' The grid refresh is skipped only when yext is DEC and submodel is 3; Option Strict Off
        ' allows submodel to be compared with the string "3" here and with the number 1 above.
        If yext <> "DEC" Or submodel <> "3" Then
            dataform.Problem.Refresh()
        End If

    End Sub
End Class
