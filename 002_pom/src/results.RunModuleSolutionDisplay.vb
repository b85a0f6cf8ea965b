' Solves the active module and shows its results, or on a second call tidies the data grid after
' the user goes back to the data. Call 1 solves the problem, sizes, docks and places the output1
' window, and blanks then sets the caption variables for the extra output windows. It then undocks
' output1, calls checkExtraOutput2, shows a solution note when there are multiple or degenerate
' solutions, and sets the solve menu state. Call 2 clears computed forecast columns, puts the
' smoothing constants back, and restores transportation dummy names saved during call 1. All state
' is shared through module-level variables such as yext, submodel, method, nrows and ncols, so
' those must be set before this method runs.
Imports System.Math
Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' icase chooses the work: 1 solves and lays out the results, and 2 restores the data grid. The
    ''' transportation step block also runs for any other value, but nothing else does.
    ''' </summary>
    Private Sub run_POMQM_module(ByVal icase As Object)
        Dim bbb As String = ""
        ' These are declared As Object, so the loop counters and indexes below are late-bound;
        ' mmcol holds the Integer copy of the selected column that is used later.
        Dim mmcc As Object
        Dim mm1 As Object
        Dim mm As Object
        Dim im As Object
        Dim rrr As Integer
        Dim i0 As Object

        ' With Resume Next, a statement that throws is skipped and the next one runs. A missing
        ' grid column or a failed solve therefore does not stop the window setup or the caption
        ' assignments.
        On Error Resume Next
        ' Without a licence, only the LIN, FOR and WAI modules go on; any other module code
        ' returns here with nothing solved or shown.
        If (Not licensed) And (Not yext = "LIN") And (Not yext = "FOR") And (Not yext = "WAI") Then
            Exit Sub
        End If

        output1.lblTitle.Text = yptitle + " solution"
        Select Case yext
            Case "LIN", "TRA", "ASS"""

        End Select

        ' -1 means no column was selected. It is only reapplied when it is above 0, so a selection
        ' on column 0 is not restored.
        Dim mmcol As Integer = -1

        Select Case icase
            Case 1
                output1.lblTitle.Text = yptitle + " solution"
                ' This branch runs unless the module is DEC with submodel 3; that single case uses
                ' frmDecTree.compute instead and never shows output1 here.
                If yext <> "DEC" Or submodel <> 3 Then
                    ' The error flag is cleared before each solve because it later decides
                    ' cancel_was_pushed; a value left from an earlier run would cancel this one.
                    solution_error = False
                    solveCurrentModule()
                    ' In LIN step mode, the first selected grid column after the solve is
                    ' remembered and reselected once the window has been docked and moved below.
                    If stepwaspushed And yext = "LIN" Then
                        For mmcc = 0 To output1.Problem.ColumnCount - 1
                            If output1.Problem.Columns.Item(mmcc).Selected Then
                                mmcol = mmcc
                                Exit For
                            End If
                        Next
                    End If
                    ' Lets pending window messages run so the grid has laid out its columns before
                    ' their widths are summed.
                    Application.DoEvents()

                    output1.Text = statBar1Caption + " Results"

                    output1.Problem.Visible = True
                    Dim colnum As Integer
                    ' The form is made 1.1 times the value totalWidthss returns for the grid; for
                    ' example, 800 gives a width of 880.
                    colnum = totalWidthss(output1.Problem, 0)
                    output1.Width = 1.1 * (colnum)

                    Application.DoEvents()

                    Select Case yext
                        Case "WAI", "FOR", "INV", "REL", "WOR"
                    End Select
                    If autoResizeOption Then
                        output1.Problem.AutoResizeColumns()
                    End If
                    ' The form is docked left and then placed at the origin. It is undocked again
                    ' after the extra-window captions are set.
                    ' A maximized form (the LIN step tableau) already fills the area; docking it
                    ' sets off a minute of resize and layout passes under Mono.
                    If output1.WindowState <> FormWindowState.Maximized Then output1.Dock = DockStyle.Left

                    ' Puts the form at the top-left of its container after docking, so later size
                    ' changes start from the same origin.
                    output1.Top = 0
                    output1.Left = 0

                    Application.DoEvents()

                    ' The column remembered before layout is reselected only for LIN step mode and
                    ' only when its index is above 0.
                    If stepwaspushed And yext = "LIN" Then
                        If mmcol > 0 Then
                            output1.Problem.Columns(mmcol).Selected = True
                        End If
                    End If

                    output1.resizeMax(output1.Problem)
                Else
                    frmDecTree.compute()
                End If
                ' Scroll bars are turned on for both paths, including the decision tree path,
                ' which does not touch the grid layout above.
                output1.Problem.ScrollBars = ScrollBars.Both

                ' Some modules get content-sized columns 0 and 3 (QUA submodels 4 to 6, and WAI).
                ' If the grid has fewer than four columns, the error is passed over under Resume
                ' Next.
                If yext = "QUA" Then
                    If submodel >= 4 And submodel <= 6 Then
                        output1.Problem.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                        output1.Problem.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    End If
                ElseIf yext = "WAI" Then
                    output1.Problem.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    output1.Problem.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                ElseIf yext = "FOR" Or yext = "INV" Or yext = "REL" Or yext = "WOR" Then
                    output1.Problem.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                    output1.Problem.AutoResizeColumns()
                End If

                Application.DoEvents()

                ' The height is saved after all layout steps so that it reflects the final form
                ' size.
                output1Height = output1.Height
                ' Same test as the solve branch: every case except DEC submodel 3 shows output1.
                If yext <> "DEC" Or submodel <> 3 Then
                    output1.Show()
                End If

        End Select
        ' In transportation step mode, the window is shown with a single highlighted cell, and the
        ' method returns before captions or menus change. Every cell is deselected first, then the
        ' cell at column transColSelect and row transRowSelect - 1 is selected; for example,
        ' transRowSelect 3 highlights grid row 2.
        If yext = "TRA" And stepwaspushed Then

            output1.Show()

            For mm1 = 0 To output1.Problem.RowCount - 1
                For mm = 0 To output1.Problem.ColumnCount - 1
                    output1.Problem.Item(mm, mm1).selected = False
                Next
            Next
            output1.Problem.Item(transColSelect, transRowSelect - 1).selected = True
            Exit Sub
        End If
        ' cancel_was_pushed is overwritten from solution_error, so an earlier cancel does not
        ' carry over. For calls other than 1, solution_error keeps whatever value the last solve
        ' left.
        If solution_error = True Then
            cancel_was_pushed = True
        Else
            cancel_was_pushed = False
        End If
        If cancel_was_pushed = True Then Exit Sub
        ' After a full solve, not a step, the Solve items on the menu and toolbar are hidden and
        ' the End Solve items are shown and checked.
        If stepwaspushed = False Then
            SOLVETSM.Visible = False
            solveTSB.Visible = False
            endSolvetsm.Visible = True
            endSolveTSB.Visible = True
            endSolvetsm.Checked = True
            endSolveTSB.Checked = True
        End If

        Me.Cursor = Cursors.Default
        Select Case icase
            Case 1
                ' Every caption is blanked and every zoom is set to 1, so only captions set by the
                ' current module reach the extra-window setup. The description variables are not
                ' cleared here.
                cap6 = "" : cap5 = ""
                cap2 = "" : cap3 = "" : capgraph = "" : cap4 = ""
                zoom1 = 1
                zoom2 = 1
                zoom3 = 1
                zoom4 = 1
                zoom5 = 1
                zoom6 = 1
                Select Case yext
                    Case "AGG"


                        ' Submodel 1 or lower without method 7 gets graphs only. Submodel 2, or
                        ' method 7 with any submodel, gets the transportation and summary windows.
                        ' For example, submodel 1 with method 7 takes the second branch.
                        If submodel <= 1 And method <> 7 Then
                            capgraph = "Graphs"
                        ElseIf submodel = 2 Or method = 7 Then
                            cap2 = "Transportation Model"
                            cap2Des = "The data for the aggregate planning model expressed in the form of a tranpsortation model."
                            cap3 = "Summary"
                            cap3Des = "The number of units produced by each method and their associated costs. In addition, the number of unit-months of holding and shortage with their associated costs."
                        End If

                    Case "BAL"
                        capgraph = "Graphs"
                        ' The better balance window is offered only when the minimum slack is
                        ' positive, because the cycle time is cut by that slack.
                        If alb_minslack > 0 Then
                            cap2 = "Better Balance"
                            cap2Des = "There is slack at every station in this solution. This window reduces the cycle time by the minimum slack."
                        End If
                        cap3 = "Summary of Heuristic Results"
                        cap3Des = "A display of the minimum number of stations required for each of the 5 balancing rules"
                    Case "BRE"
                        If submodel = 2 Then
                            capgraph = "Graph of Breakeven Analysis"
                        End If
                        If submodel = 1 Then
                            capgraph = "Crossover Graph"
                        End If

                    Case "CAP"

                    Case "DEC"
                        ' Submodels 1 and 4 share the table captions; the expected value windows
                        ' are skipped when probssumtozero is set, and book 5 also skips the
                        ' perfect information window.
                        If submodel = 1 Or submodel = 4 Then
                            If Not probssumtozero Then
                                cap2 = "Expected Value Multiplications"
                                cap2Des = "Detailed multiplications for computing the Expected Monetary Values"
                                If booknumber <> 5 Then
                                    cap3 = "Perfect Information"
                                    cap3Des = "Computation of the Expecteded Value under Certainty and the Expected Value of Perfect Information"
                                End If
                            End If
                            cap4 = "Regret or Opportunity Loss"
                            cap4Des = "Display of the regret values and the minimum expected regret and the minimax regret."
                            ' The Hurwicz window is offered only when Frames4 is visible; its
                            ' caption is set without a description.
                            If Frames4.Visible = True Then
                                cap5 = "Hurwicz Table"
                            End If
                        ElseIf submodel = 2 Then
                            capgraph = "Tree Structure"
                        ElseIf submodel = 3 Then

                        End If
                    Case "FOR"
                        ' A graph is offered for submodel 1, or for any submodel when there is
                        ' exactly one column.
                        If submodel = 1 Or ncols = 1 Then
                            capgraph = "Graph"
                        End If
                        If submodel = 1 And method = 3 Then
                            cap3 = "Errors as a function of alpha"
                            cap3Des = "A display of the error measures for values of alpha ranging from 0 to 1 by .01"
                        End If
                        If submodel = 1 And method = 1 Then
                            cap3 = "Errors as a function of n"
                            cap3Des = "A display of the error measures for values of n ranging from 1 to the number of periods of data"
                        End If
                        If submodel <= 2 Then
                            cap2 = "Details and Error Analysis"
                            cap2Des = "Detailed display of the computation of the forecasts and summary measures"
                        End If
                        If submodel = 1 Then
                            cap4 = "Control (Tracking Signal)"
                            cap4Des = "Display of the computation of the RSFE and tracking signal"
                        End If
                        ' These assignments rely on their order. Method 7 blanks captions set just
                        ' above, the Eldavex case blanks further ones, and submodel 2 then sets
                        ' its own cap3 and cap4.
                        If submodel = 1 And method = 7 Then
                            cap2 = ""
                            cap3 = ""
                            cap4 = ""
                        End If
                        If submodel = 1 And (method = 7 Or method = 8) And Eldavex Then
                            capgraph = ""
                            cap2 = ""
                            cap2Des = ""
                            cap4 = ""
                            cap4Des = ""
                        End If
                        If submodel = 2 Then
                            cap3 = "ANOVA Summary"
                            cap3Des = "Analysis of variance summary"
                            cap4 = "Sum of Squares Computations"
                            cap4Des = "Sum of Squares Computations"
                        End If
                    Case "GAM"
                        cap2 = "Row's Expected Values"
                        cap2Des = "Computation of the expected value for each of ROW's strategies'"
                        cap3 = "Column's Expected Values"
                        cap3Des = "Computation of the expected value for each of Column's strategies'"
                        cap4 = "Maximin/Minimax"
                        cap4Des = "Display of the computations of the maximin and minimax values"
                        cap5 = "Results in list form"
                        cap5Des = "The results given in list form"
                        ' The game graph is offered when either side has exactly two strategies
                        ' (rows or columns).
                        If nrows = 2 Or ncols = 2 Then
                            capgraph = "Game Graph"
                        End If
                    Case "GOA"
                        ' Summary windows are only offered when the solve is neither unbounded nor
                        ' infeasible, for this module and for INT, MIX and LIN below.
                        If Not sol_unbounded And Not sol_notfeasible Then
                            cap2 = "Summary"
                            cap2Des = "A summary of the results"
                        End If
                        If ncols = 8 Then
                            capgraph = "Graph"
                        End If
                    Case "INT", "MIX"
                        ' The iterations window needs a problem of at most 10 rows and 14 columns,
                        ' and it also needs testversion to be true.
                        If nrows <= 10 And ncols <= 14 And testversion = True Then
                            cap4 = "Iterations"
                        End If
                        If Not sol_unbounded And Not sol_notfeasible Then
                            cap2 = "Iteration Results"
                            cap2Des = "The step by step display of the linear programs that are solved using the branch and bound method"
                            cap3 = "Original Problem with solution"
                            cap3Des = "The problem expressed in its original form with the solution values in the bottom row"
                        End If
                        If ncols = 4 Then

                            capgraph = "Graph"
                        End If
                    Case "INV"
                        ' Submodels 1, 2 and 5 get the cost curve; only submodel 5 also gets the
                        ' details table.
                        If submodel = 1 Or submodel = 2 Or submodel = 5 Then
                            capgraph = "Cost Curve"

                        End If
                        If submodel = 5 Then
                            cap2 = "Details"
                            cap2Des = "Detailed description of the cost analysis for the possible order quantities."
                        End If
                    Case "JOB"
                        capgraph = "Gantt Chart"
                        ' With two columns, only method 1 gets the steps window. Any other column
                        ' count gets the method summary instead.
                        If ncols = 2 Then
                            If method = 1 Then


                                cap2 = "Johnson's Method Steps"
                                cap2Des = "Step by step details on Johnson's method"
                            End If

                        Else
                            cap3 = "Method summary"
                            cap3Des = "A table exhibiting the summary measures for each of the possible scheduling methods/rules"
                        End If
                    Case "LAY"
                        cap2 = "Dept. to Dept. Flow Table"
                        cap2Des = "Detailed computations of the total movement"
                        ' Under Eldavex, the caption is renamed but the description set just above
                        ' is kept.
                        If Eldavex Then
                            cap2 = "Weighted Distance Scores"
                        End If
                    Case "FAC"
                        cap2 = "Multiplications"
                        cap2Des = "Display of the multiplications for the computation of the weighted scores"
                    Case "LOC"
                        ' Submodel 2 sets no captions; submodel 3 gets a graph plus both distance
                        ' tables, and submodel 4 gets only a graph.
                        If submodel = 1 Then
                            cap2 = "Multiplications"
                            cap2Des = "Display of the multiplications for the computation of the weighted scores"
                        ElseIf submodel = 3 Then
                            capgraph = "Graph"
                            cap2 = "Distance Table (Air/Straight line)"
                            cap2Des = "A table of point-to-point distances based on AIR (straight-line) distance. This includes the total weighted distance to each site."
                            cap3 = "City Block Distances"
                            cap3Des = "A table of point-to-point distances based on CITY-BLOCK distance. This includes the total weighted distance to each site."
                        ElseIf submodel = 4 Then
                            capgraph = "Graph"
                        End If
                    Case "LEA"
                        cap2 = "Unit Times"
                        cap2Des = "The individual and cumulative times on a unit-by-unit bases from 1 to n."
                        capgraph = "Graph"
                    Case "LIN"
                        ' Ranging and the solution windows appear only for a full solve that is
                        ' neither unbounded nor infeasible; taylorxx chooses the table form or the
                        ' list form.
                        If Not sol_unbounded And Not sol_notfeasible And Not stepwaspushed Then
                            cap2 = "Ranging"
                            cap2Des = "A ranging table for the variables and a ranging table for the constraints"
                            If taylorxx = True Then
                                cap3 = "Original Problem With Solution"
                                cap3Des = "The problem expressed in its original form with the solution values in the bottom row"
                            Else
                                cap3 = "Solution list"
                                cap3Des = "The solution to the problem expressed inlist form and including the variable type (basic vs. non basic)"
                            End If
                        End If
                        ' Iterations are offered only for small problems: for example, 10 rows by
                        ' 14 columns qualifies, but 11 rows does not.
                        If nrows <= 10 And ncols <= 14 Then
                            cap4 = "Iterations"
                            cap4Des = "The step by step iterations for solving the problem"
                        End If
                        If ncols = 4 Then
                            capgraph = "Graph"
                        End If
                        cap5 = "Dual"
                        cap5Des = "The expression of the dual problem for this problem"
                        ' Book 5 keeps only the ranging window and the graph, blanking cap3, cap4
                        ' and cap5 after they were set above.
                        If booknumber = 5 Then
                            cap3 = "" : cap4 = "" : cap5 = ""
                        End If
                    Case "LOT"
                        cap2 = "Summary of costs by method"
                        cap3 = "Net requirements plan"
                    Case "MAR"
                        cap3 = "State analysis"
                        ' Str puts a leading space before a positive number, so value1 = 3 gives
                        ' the description "The first 3 transition matrices".
                        If value1 > 0 Then
                            cap2 = "Multiplications"
                            cap2Des = "The first" & Str(value1) & " transition matrices"
                        Else
                            cap2 = ""
                        End If
                        ' The matrices window is only offered when ntrans is above 0.
                        If ntrans > 0 Then
                            cap4 = "Matrices"
                            cap4Des = "Computation of the appropriate matrices for Markov chains with transient states."
                        End If

                    Case "MAT"

                        cap2Des = "The indented bill of materials"
                        cap2 = "Gross Requirements Plan"
                    Case "NET"
                        If submodel = 1 Then
                            ' Submodels 1 to 3 each set their own cap2; any other submodel leaves
                            ' it blank.
                            cap2 = "Solution steps"
                            cap2Des = "Step by step computation of the minimum spanning tree"
                        End If
                        If submodel = 2 Then
                            cap2 = "Minimum distance matrix"
                            cap2Des = "The minimum distance from every node to every other node"
                        End If
                        If submodel = 3 Then
                            cap2 = "Iterations"
                            cap2Des = "Step by step computation of the maximal flows"
                        End If
                    Case "PRD"
                        If ncols > 3 Then
                            cap2 = "Productivity Changes"
                            cap2Des = "The changes in productivity form period to period"
                        End If
                    Case "PRO"
                        ' Submodel 3 is the only one without charts; its caption text depends on
                        ' Eldavex and replaces the generic caption set first.
                        If submodel <> 3 Then
                            capgraph = "Charts"
                        End If
                        If submodel = 3 Then
                            cap2 = "Crash schedule"
                            cap2Des = "A period by period schedule for crashing. Use this table to determine how to crash the program at minimal cost to any value between the normal project time and the minimum crashing project time."
                            If Eldavex Then
                                cap2 = "Crash Schedule Sensitivity"
                                cap3 = "Minimum Cost Stages/Iterations"
                            Else
                                cap2 = "Crash Schedule"
                                cap3 = "Detailed Schedule"
                            End If
                        End If
                        If submodel = 2 Then
                            cap2 = "Activity time computations"
                            cap2Des = "Computations of the task times and standard deviations"
                        End If
                        If submodel = 4 Then
                            cap2 = "Early Start Budget"
                            cap2Des = "A period by period listing of the budget based on tasks starting at their EARLY start times."
                            cap3 = "Late Start Budget"
                            cap3Des = "A period by period listing of the budget based on tasks starting at their LATE start times."
                        End If
                    Case "QUA"
                        ' Submodels 1 and 3 get OC/AOQ curves and a table; submodels 4, 5 and 6
                        ' get a control chart.
                        If submodel = 1 Or submodel = 3 Then
                            capgraph = "OC and AOQ Curves"
                            cap3 = "OC and AOQ Table"
                        End If
                        If submodel >= 4 And submodel < 7 Then
                            capgraph = "Control Chart"
                        End If
                    Case "REL"
                        If submodel = 4 Or submodel = 5 Then
                            cap2 = "Table of Reliabilities"
                            cap2Des = "A table of reliabilities as a function of the number of identical components in the system"
                        End If
                    Case "SIM"
                        cap2 = "Individual Runs"
                        capgraph = "Results Graph"
                        cap2Des = "The individual results for each simulated item"
                    Case "TRA", "ASS"
                        If yext = "TRA" Then
                            cap3 = "Final Solution Table - Shipments and Marginal Costs"
                            cap3Des = "A table that includes both the shipments and the marginal costs"
                        End If
                        cap2 = "Marginal Costs"
                        If yext = "ASS" Then
                            cap4 = "Assignment List"
                            cap4Des = "The assignments that should be made displayed in the form of a list"
                        Else
                            ' The TRA iterations window is offered only when both dimensions are
                            ' below 19, for example 18 by 18 but not 19 by 5.
                            If nrows < 19 And ncols < 19 Then
                                cap4 = "Iterations"
                                cap4Des = "The step by step iterations for solving the problem"
                            End If
                        End If
                        If yext = "TRA" Then
                            cap5 = "Shipments with costs"
                            cap5Des = "A table that includes the number of units shipped and the cost of shipping those units for each cell"
                            cap6 = "Shipping list"
                            cap6Des = "The solution expressed in the form of a list rather than a table"
                        End If
                        ' The last row and column names are saved into bm and bn; call 2 writes
                        ' them back when dummyrow or dummycol is set.
                        bm = yrname(nrows) : bn = ycname(ncols)
                        ' Book 5 keeps only the cap5 and cap6 windows for TRA, blanking the first
                        ' three.
                        If booknumber = 5 Then
                            cap2 = "" : cap3 = "" : cap4 = ""
                        End If
                    Case "STA"
                        If submodel <= 2 Then
                            capgraph = "Graph"
                        Else
                            capgraph = ""
                        End If

                    Case "WAI"
                        ' cap4Des is set for submodel 1 and for every submodel from 5 up, but the
                        ' cap4 caption itself only for submodel 5.
                        If submodel = 1 Or submodel >= 5 Then
                            cap2 = "Table of Probabilities"
                            cap2Des = "The probabilities of exactly n customers being in the system"
                            capgraph = "Graphs of Probabilities"
                            If submodel = 5 Then
                                cap4 = "Sensitivity to num servers"

                            End If
                            cap4Des = "Table of outputs for various numbers of servers"
                        End If
                        ' The cost window needs submodel 5 or 9 together with minmaxtog equal to
                        ' 2.
                        If (submodel = 5 Or submodel = 9) And minmaxtog = 2 Then
                            cap3 = "Cost vs. Servers"
                            cap3Des = "The total cost as a function of the number of servers"
                        End If
                    Case "WOR"

                    Case Else
                        ' An unrecognised module code reports its name in the message built from
                        ' emes1 and yext; the result of errors is not used afterwards.
                        emes1 = "Something is wrong with the module name - " + yext
                        rrr = errors(0, bbb)

                End Select

                ' The flag is checked again after the caption step, so the window changes below
                ' are skipped if it has become true.
                If cancel_was_pushed = True Then Exit Sub

                output1.Dock = DockStyle.None
                ' Runs only after every caption for this module has been set and output1 has been
                ' undocked.
                checkExtraOutput2()

                ' readytoload is false across the window changes below and true again afterwards.
                readytoload = False

                ' With fullWindow set, currentform is maximized after the extra windows have been
                ' set up.
                If fullWindow = True Then
                    currentform.WindowState = FormWindowState.Maximized
                End If


                ' The note colour is reset to black each time; only the BAL case below can turn it
                ' red.
                solutionNote.ForeColor = Color.Black
                ' The solution note and its frame are only set up when there are multiple
                ' solutions or a degenerate solution; otherwise the note text is left as it was.
                If multiple_solutions Or _
                    sol_degenerate Then

                    Select Case yext

                        Case "DEC"
                            solutionNote.Text = "A tie exists on at least one criterion."
                        Case "FOR"
                            ' The FOR texts are appended to the existing note rather than
                            ' replacing it, and only for methods 3 and 4. Method 4 adds a second
                            ' sentence after the period message.
                            If (method = 3 Or method = 4) Then
                                If fore_start_given Then
                                    solutionNote.Text = solutionNote.Text & "Error analysis begins at first period with forecast."
                                ElseIf Render Then
                                    solutionNote.Text = solutionNote.Text & "Error analysis begins in period 1."
                                Else
                                    solutionNote.Text = solutionNote.Text & "Error analysis begins in period 2."
                                End If
                                If method = 4 Then
                                    solutionNote.Text = solutionNote.Text & " Please note that different authors use different expo smoothing with trend models."
                                End If
                            End If
                        Case "LOT"
                            ' The note is cleared first. When lotwarn is false and method is above
                            ' 1, the text therefore starts with a leading space.
                            solutionNote.Text = ""
                            If lotwarn Then
                                solutionNote.Text = "The initial inventory is not sufficient to carry through the lead time."
                            End If
                            If method > 1 Then

                                solutionNote.Text = solutionNote.Text & " This may not be optimal. Use Wagner/Whitin for optimal lot sizes."
                            End If

                        Case "LAY"

                            solutionNote.Text = "This may not be optimal. Use explicit enumeration for optimal layout."
                        Case "PRO"
                            solutionNote.Text = "Multiple critical paths exist."

                        Case "BAL"

                            solutionNote.Text = "Cycle time can be reduced (without increasing # of stations)."
                            ' Book 2 replaces the generic text: with positive slack it explains
                            ' the improved cycle time in red, and without slack it states that the
                            ' cycle time cannot be reduced.
                            If booknumber = 2 Then
                                If alb_minslack > 0 Then

                                    solutionNote.Text = "Idle time and efficiency are based on the improved cycle time = maximum amount of work assigned to station in original balance shown at top."
                                    solutionNote.ForeColor = Color.Red
                                Else
                                    solutionNote.Text = "There is no slack at one or more stations. The cycle time cannot be reduced."
                                End If
                            End If

                            ' BAL places Frames7 from the left edge of Frames6 to the right edge
                            ' of extraDataPanel; the Frame1 placement below skips BAL so this is
                            ' kept.
                            Frames7.Left = Frames6.Left
                            Frames7.Width = extraDataPanel.Width - Frames6.Left

                        Case "INV"
                            solutionNote.Text = "Problem solved without shortages since shortage cost=0"
                        Case "LIN"
                            solutionNote.Text = "Multiple optimal solutions exist"
                            ' A degenerate LIN solution gets the degeneracy warning appended to
                            ' the multiple-solutions text.
                            If sol_degenerate Then
                                solutionNote.Text = solutionNote.Text + " The solution is degenerate. A basic variable has a value of 0. Interpret its reduced cost carefully."
                            End If
                        Case Else
                            solutionNote.Text = "Multiple optimal solutions exist"
                    End Select


                    Frames7.Enabled = True
                    Frames7.Visible = True
                    If yext <> "BAL" Then
                        Frames7.Width = Frame1.Width
                        Frames7.Left = Frame1.Left
                    End If
                    ' The note is kept 10 pixels narrower than its frame, whichever placement was
                    ' used.
                    solutionNote.Width = Frames7.Width - 10

                End If
                ' After a full solve with dropWindow on, the SOLUTIONS menu is to drop down; the
                ' caller drops it once the solve is done, as a window message of the solve closes it.
                If stepwaspushed = False Then
                    If dropWindow = True Then
                        ' The drop is requested only after a full solve, not DEC submodel 3, and
                        ' only while the WINDOW menu item is enabled.
                        If yext <> "DEC" Or submodel <> 3 Then
                            If Me.WINDOWtsm.Enabled = True Then
                                dropSolutions = True
                            End If
                        End If
                    End If
                End If
                readytoload = True
                ' BAL puts output1 back into the normal window state after the extra windows are
                ' set up.
                If yext = "BAL" Then
                    output1.WindowState = FormWindowState.Normal
                End If

                Select Case yext
                    Case "WAI", "FOR", "INV", "REL", "WOR"

                End Select
                ' Columns are auto-resized again at the end, after the extra-window setup has
                ' changed the layout.
                If autoResizeOption Then
                    output1.Problem.AutoResizeColumns()
                End If
            Case 2
                ' Call 2 sets backtodata to -1 before it restores the data grid.
                backtodata = -1
                ' For FOR submodel 1, the column names are restored. ycname(3) always ends as
                ' "Forecast", so method 2 only keeps "Weight" in ycname(4).
                If yext = "FOR" And submodel = 1 Then
                    If method = 2 Then
                        ycname(3) = "Past period"
                        ycname(4) = "Weight"
                    End If
                    ycname(3) = "Forecast"
                    ' Every data row has its forecast column cleared, except under method 9.
                    ' Method 4 also clears the columns indexed by jtrnd and junadj.
                    For im = 1 To nrows

                        If method <> 9 Then
                            a(im, jfore) = 0
                        End If

                        If method = 4 Then
                            a(im, jtrnd) = 0
                            a(im, junadj) = 0 ' ver a3.1
                        End If
                    Next
                    ' The saved alpha and beta go back into columns 3 and 4 of row expoalpha_row,
                    ' and then the data grid is redrawn.
                    i0 = expoalpha_row
                    a(i0, 3) = expoalpha_value

                    a(i0, 4) = expobeta_value
                    dataform.Problem.Refresh()
                    ' Method 10 switches the module to submodel 4 with method 0.
                    If method = 10 Then
                        submodel = 4 : method = 0
                    End If
                ElseIf yext = "INV" And submodel <= 5 Then
                    ' For INV submodels up to 5, row 2 is deselected and cell (column 1, row 2) is
                    ' set from fg.
                    dataform.Problem.Rows(2).Selected() = False
                    dataform.Problem.Item(1, 2).Value = fg
                ElseIf yext = "TRA" Then
                    ' The names saved into bm and bn during call 1 are put back over the last row
                    ' or column only when that row or column is a dummy.
                    If dummyrow Then yrname(nrows) = bm
                    If dummycol Then ycname(ncols) = bn
                End If


        End Select

    End Sub

End Class
