' Moves the results form into and out of its solving state. startsolve clears text selections,
' disables editing menus, toolbar buttons and input frames according to the module code in yext,
' hides dataform and calls run_POMQM_module. It then relabels the solve menu and points the user
' to further output windows. gosubEndSolve undoes this: for DEC with submodel 3 it re-enables
' Frames1 and redraws frmDecTree, and otherwise it calls cleanup_results and shows mrpKRM or a
' maximized dataform. Both methods rely on shared state such as yext, submodel, iStartEdit and the
' SOLVETSM caption.
Partial Public Class results
    Private be As Boolean
    ' Set by run_POMQM_module when the SOLUTIONS menu is to drop down after the solve.
    Private dropSolutions As Boolean

    Public Sub gosubEndSolve()
        unloadinggraph = True
        If (yext = "DEC" And submodel = 3) Then
            Me.Frames1.Enabled = True 'reactivate and requery the programmable menu
            frmDecTree.drawGraph(False)
            iStartEdit = True
        Else
            If yext = "MAT" And Eldavex Then
                mrpKRM.Show()
                cleanup_results(True)
            Else
                cleanup_results(True)

                dataform.Show()
                dataform.WindowState = FormWindowState.Maximized
            End If
        End If
        ' This test is the exact negation of the first branch, so the earlier instruction is
        ' restored after both cleanup paths but not for the DEC submodel 3 path.
        If Not yext = "DEC" Or submodel <> 3 Then
            set_instruction(oldmessage, -1)
        End If
        output1.Label1.Visible = False

    End Sub
    Private Sub startsolve(ByVal origin As Integer)
        Combo1.SelectionStart = 0
        Combo1.SelectionLength = 0
        cycleText1.SelectionStart = 0
        cycleText1.SelectionLength = 0
        ComboTimeUnit.SelectionStart = 0
        ComboTimeUnit.SelectionLength = 0
        cycletext3.SelectionStart = 0
        cycletext3.SelectionLength = 0
        cycletext0.SelectionStart = 0
        cycletext0.SelectionLength = 0
        cycletext4.SelectionStart = 0
        cycletext4.SelectionLength = 0
        AnnotationText.SelectionStart = 0
        AnnotationText.SelectionLength = 0

        startSolving = True
        InsertColumnsTSM.Enabled = False
        InsertRowsTSM.Enabled = False
        DeleteColumnsTSM.Enabled = False
        DeleteRowsTSM.Enabled = False
        copyDownTSB.Enabled = False
        insertColTSB.Enabled = False
        ' And binds tighter than Or, so the ncols = 2 test applies only to JOB, and the other
        ' listed codes disable Frames2 whatever ncols holds.
        If yext = "WAI" Or yext = "TRA" Or yext = "LIN" Or yext = "PRO" _
                   Or yext = "FOR" Or yext = "SIM" Or yext = "JOB" And ncols = 2 Then
            Frames2.Enabled = False  'disable frames2 input window
        End If
        If yext = "WAI" Or yext = "INV" Then
            Frames1.Enabled = False
        End If
        frames3.Enabled = False
        Frames4.Enabled = False
        Frames5.Enabled = False
        Frames6.Enabled = False

        If yext = "STA" Then
            Frames1.Enabled = False
        End If

        iStartEdit = False
        ' Only origin 1 turns the solve controls into Cancel, and the check after the solve uses
        ' that caption to decide whether the follow-up messages appear.
        If origin = 1 Then
            solveTSB.Text = "&Cancel"
            SOLVETSM.Text = "&Cancel"
            Cursor.Current = Cursors.WaitCursor
        End If

        dataform.Hide()
        Me.Cursor = Cursors.Default
        set_instruction("", -1)
        ' Lets the hidden dataform and the cleared instruction repaint before run_POMQM_module
        ' takes control.
        Application.DoEvents()
        firsttimethru = True

        set_instruction("Click on Edit Data to return to data", -1)
        run_POMQM_module(1)


        If SOLVETSM.Text = "&Cancel" Then
            SOLVETSM.Text = "Edit &Data"
            ' A nonempty caption among cap2, cap3, capgraph or cap4 is the only sign used here
            ' that extra output windows exist.
            If cap2 <> "" Or cap3 <> "" Or capgraph <> "" Or cap4 <> "" Then
                If yext = "JOB" And minmaxtog = 1 Then
                    set_instruction("A summary table of results for each priority rule is available in one of the output displays.", -1)
                    rInstructionv5.ForeColor = Color.Red
                Else
                    set_instruction("There are more results available in additional windows. These may be opened by using the SOLUTIONS menu in the Main Menu.", -1)
                End If
            End If
        End If




        Application.DoEvents()
        ' The selected cell in output1 is kept only for TRA or LIN when stepwaspushed is set.
        If Not (yext = "TRA" Or yext = "LIN") Or Not stepwaspushed Then
            output1.Problem.CurrentCell = Nothing
        End If

        output2.Problem.CurrentCell = Nothing
        output3.Problem.CurrentCell = Nothing
        output4.Problem.CurrentCell = Nothing
        output5.Problem.CurrentCell = Nothing
        output6.Problem.CurrentCell = Nothing
        resizeResults()
        ' BeginInvoke posts the drop-down to the message queue, so WINDOWtsm opens only after this
        ' handler and resizeResults have finished.
        If dropSolutions Then dropSolutions = False : BeginInvoke(New MethodInvoker(AddressOf WINDOWtsm.ShowDropDown))

    End Sub


End Class
