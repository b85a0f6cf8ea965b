' Builds the empty result grids of two output windows, output3 and output4, before they are filled
' with results. Each Sub first checks its skip field, then branches on the model code in yext (and
' on submodel, Krajewski, Taylor and similar flags) to size the grid through ssCreate, name
' columns and tint answer columns. It then copies every column Name into its HeaderText. Each Sub
' keeps its readytoload flag False while the grid is rebuilt and sets it True just before calling
' its loadRowOutput routine. createresults4 also puts a progress message on the results
' instruction label for the LP models and restores the label's text and colour at the end.
Partial Module output23456
    ''' <summary>
    ''' When this holds 1, createresults3 returns before touching the title, the grid or
    ''' readytoload3.
    ''' </summary>
    Private skipResults3 As Object
    ''' <summary>
    ''' When this holds 1, createresults4 returns after saving the label state but before changing
    ''' anything.
    ''' </summary>
    Private skipResults4 As Object
    Sub createresults3()

        Dim irow, icol As Integer
        Dim y1, y2 As Object
        Dim ts As String
        Dim grid As DataGridView = ABPOMQM5.output3.Problem
        With grid

            ' The test runs before readytoload3 is cleared, so a skipped call leaves that flag as
            ' it was.
            If skipResults3 = 1 Then Exit Sub

            ABPOMQM5.output3.lblTitle.Text = ""
            Dim nheader As Integer = 2
            ' readytoload3 stays False for the whole rebuild and becomes True only after the
            ' header texts are copied, right before loadRowOutput3.
            ABPOMQM5.readytoload3 = False



            ABPOMQM5.ssAllowInput(grid, 0)
            ' Each ssCreate call passes rows then columns, which matches the column indices named
            ' in each case; for example "QUA" makes 11 rows and names columns 0 to 2.
            Select Case DrawDeclIOV5.yext

                Case "QUA" ' QUALITY CONTROL
                    ABPOMQM5.ssCreate(grid, 11, 3)
                    .Columns(0).Name = "Percent Defective"
                    .Columns(1).Name = "Prob (accept lot)"
                    .Columns(2).Name = "AOQ"


                Case "LOT" ' LOTFCST - Load column labels
                    ' Here the labels go into row 0 rather than the headers, because .Item takes
                    ' (column, row); with nrows = 4 the first row reads Period, 1, 2, 3, 4, each
                    ' number with the leading space Str adds.
                    ABPOMQM5.ssCreate(grid, 7, DrawDeclIOV5.nrows + 1)
                    .Item(0, 0).Value = "Period"
                    For i As Integer = 1 To DrawDeclIOV5.nrows
                        .Item(i, 0).Value = Str(i)
                    Next i

                Case "AGG" ' AGGFCST - Load column labels
                    ABPOMQM5.ssCreate(grid, 14, 3)
                    .Columns(0).Name = "Method"
                    .Columns(1).Name = "Units"
                    .Columns(2).Name = "Cost"

                Case "JOB" ' Shortrun
                    ' Column 3 is named before column 4 is overwritten, so the grid ends with "Ave
                    ' # in system" at index 3 and "Utilization" at 4.
                    If Krajewski = False Then
                        ABPOMQM5.ssCreate(grid, 7, 7)
                        .Columns(0).Name = "Method"
                        .Columns(1).Name = "Sequence"
                        .Columns(2).Name = "Average flow time"
                        .Columns(4).Name = "Utilization"
                        .Columns(3).Name = "Ave # in system"
                        .Columns(5).Name = "Number late"
                        .Columns(6).Name = "Ave lateness"
                    Else
                        ' The Krajewski layout puts one sequencing rule per column and leaves
                        ' column 0 with an empty name.
                        ABPOMQM5.ssCreate(grid, 4, 6)
                        .Columns(0).Name = ""
                        .Columns(1).Name = "FCFS"
                        .Columns(2).Name = "SPT"
                        .Columns(3).Name = "EDD"
                        .Columns(4).Name = "CR"
                        .Columns(5).Name = "S/RO"
                    End If
                Case "BAL" ' BALance
                    ' Both layouts use the same two columns; only the row count differs, 5 versus
                    ' 4.
                    If Krajewski = False Then
                        ABPOMQM5.ssCreate(grid, 5, 2)
                    Else
                        ABPOMQM5.ssCreate(grid, 4, 2)
                    End If
                    .Columns(0).Name = "Method"
                    .Columns(1).Name = "Number of stations"

                Case "FOR" ' FORECASTING
                    If DrawDeclIOV5.submodel = 1 Then
                        ' Forecasting
                        If method = 3 Then
                            ' For method 3 the table has a fixed 101 rows; method 1 uses one row
                            ' per input row; any other method value calls no ssCreate, so the grid
                            ' keeps its previous columns.
                            ABPOMQM5.ssCreate(grid, 101, 6)
                            .Columns(0).Name = "Alpha"
                            .Columns(1).Name = "Bias"
                            .Columns(2).Name = "MAD"
                            .Columns(3).Name = "MSE"
                            .Columns(4).Name = "Standard error"
                            .Columns(5).Name = "MAPE"
                        ElseIf method = 1 Then
                            ABPOMQM5.ssCreate(grid, nrows, 6)
                            .Columns(0).Name = "n"
                            .Columns(1).Name = "Bias"
                            .Columns(2).Name = "MAD"
                            .Columns(3).Name = "MSE"
                            .Columns(4).Name = "Standard error"
                            .Columns(5).Name = "MAPE"
                        End If
                    ElseIf DrawDeclIOV5.submodel = 2 Then
                        ' Regression
                        ABPOMQM5.ssCreate(grid, 6, 4)
                        .Columns(1).Name = "Sum"
                        .Columns(2).Name = "Degrees of Freedom"
                        .Columns(3).Name = "Mean square"
                    End If

                Case "LOC" ' "LOCation" and "ROUt"
                    ' The grid is square in names: with nrows = 3 it has 5 rows and 4 columns, and
                    ' columns 1 to 3 take the row names.
                    ABPOMQM5.ssCreate(grid, 1 + nrows + 1, nrows + 1)
                    For icol = 1 To nrows
                        .Columns(icol).Name = yrname(icol)
                    Next icol

                Case "WAI" ' WAItlines

                    ' The row count comes from qnumend, one row per server count tried.
                    irow = ABPOMQM5.qnumend

                    ABPOMQM5.ssCreate(grid, irow, 3)
                    .Columns(0).Name = "Number of servers"
                    .Columns(1).Name = "Total cost based on waiting"
                    .Columns(2).Name = "Total cost based on system"


                Case "GAM" ' GAMe 

                    ' Column 1 holds the optimal row mix; with ncolsgame = 3 the grid has 4
                    ' columns, and columns 2 and 3 take ycname(1) and ycname(2).
                    ABPOMQM5.ssCreate(grid, ABPOMQM5.nrowsgame + 2, ABPOMQM5.ncolsgame + 1)
                    .Columns(1).Name = "Optimal Row Mix"

                    ABPOMQM5.ssColumnforeColor(grid, 1, ABPOMQM5.solClranswer2)

                    For icol = 2 To ABPOMQM5.ncolsgame
                        .Columns(icol).Name = ycname(icol - 1)
                    Next icol
                    ABPOMQM5.ssSetGridSizes(grid, 0, 0, 0)

                Case "MAR" 'MARKOV chains

                    ABPOMQM5.ssCreate(grid, nrows, 3)
                    ABPOMQM5.ssSetGridSizes(grid, 0, 0, 0)
                    .Columns(0).Name = "State"
                    .Columns(1).Name = "Type"
                    .Columns(2).Name = "Class number"


                Case "PRO" ' PROject

                    Select Case DrawDeclIOV5.submodel

                        Case Is = 4 ' project management

                            ' Column 0 is followed by one column per whole period; Str adds a
                            ' leading space, so headers read "Period 1", "Period 2" and so on.
                            ABPOMQM5.ssCreate(grid, nrows + 2, projtime_nxtinteger + 1)
                            ABPOMQM5.ssSetGridSizes(ABPOMQM5.output3.Problem, 0.8, 0, 0)
                            For icol = 1 To projtime_nxtinteger
                                .Columns(icol).Name = "Period" & Str(icol)
                            Next icol


                        Case Is = 3 ' system reliability

                            If Krajewski Then
                                ' One row per crash stage plus one, with nine cost columns.
                                ABPOMQM5.ssCreate(grid, ABPOMQM5.kStage + 1, 9)
                                ABPOMQM5.ssSetGridSizes(ABPOMQM5.output3.Problem, 0.8, 0, 0)
                                .Columns(0).Name = "Stage"
                                .Columns(1).Name = "Crash Activity"
                                .Columns(2).Name = "Time Reduction"
                                .Columns(3).Name = "Project Duration"
                                .Columns(4).Name = "Direct Costs"
                                .Columns(5).Name = "Crash Cost Added"
                                .Columns(6).Name = "Indirect Costs"
                                .Columns(7).Name = "Penalty Costs"
                                .Columns(8).Name = "Project Costs"

                            Else

                                ' The row count is the time span plus one, rounded up when
                                ' fractional: pstart 12.5 and pend 3 give 10.5, which becomes 11
                                ' rows.
                                y2 = pstart - pend + 1
                                If y2 <> Int(y2) Then
                                    y2 = Int(y2) + 1
                                End If
                                irow = y2

                                ' Columns 0 to 2 hold time, period cost and cumulative cost; each
                                ' activity row name follows at index icol + 2.
                                ABPOMQM5.ssCreate(grid, irow, nrows + 3)
                                ABPOMQM5.ssSetGridSizes(ABPOMQM5.output3.Problem, 0.8, 0, 0)
                                For icol = 1 To nrows
                                    .Columns(icol + 2).Name = yrname(icol)
                                Next icol

                                .Columns(0).Name = "Project time"
                                ts = "Period cost"
                                .Columns(1).Name = ts
                                ABPOMQM5.ssColumnforeColor(grid, 1, ABPOMQM5.solClranswer2)

                                ts = "Cumulative cost"
                                .Columns(2).Name = ts
                                ABPOMQM5.ssColumnforeColor(grid, 2, ABPOMQM5.solClranswer)

                            End If

                    End Select

                Case "DEC"
                    ' Payoff columns 1 to ncols take the column names, and the extra column ncols
                    ' + 1 carries the maximum.
                    ABPOMQM5.ssCreate(grid, nrows + 5, ncols + 2)

                    For icol = 1 To ncols
                        .Columns(icol).Name = ycname(icol)
                    Next icol
                    .Columns(ncols + 1).Name = "Maximum"
                    ABPOMQM5.ssSetGridSizes(ABPOMQM5.output3.Problem, 0.8, 0, 0)

                Case "LIN", "INT", "MIX"

                    ' Plain LP without taylorxx gets a 3-column solution list with nrows + ncols −
                    ' 1 rows (nrows 4 and ncols 5 give 8), and the GoTo skips the general layout
                    ' below.
                    If DrawDeclIOV5.yext = "LIN" And taylorxx = False Then
                        ABPOMQM5.ssCreate(grid, nrows + (ncols - 2) - 1 + 1 + 1, 3)
                        For icol = 1 To 2
                            ABPOMQM5.ssColumnforeColor(grid, icol, ABPOMQM5.solClranswer)
                        Next icol
                        .Columns(0).Name = "Variable"
                        .Columns(1).Name = "Status"
                        .Columns(2).Name = "Value"
                        GoTo zzzgot
                    End If
                    ' all other problem types go here (LP, INTLP, MIXEDLP)
                    y1 = dataform.Problem.RowCount
                    nc = dataform.Problem.ColumnCount
                    If yext = "INT" Or yext = "MIX" Then
                        nc = nc - 1
                    End If
                    ABPOMQM5.ssCreate(grid, y1, nc)

                    ' For LP the shared ycname array is changed at ncols + 1 to "Dual", or "Shadow
                    ' Price" for book 5, so the naming loop runs through the last column and other
                    ' code reading ycname sees the new label.
                    If DrawDeclIOV5.yext = "LIN" Then
                        ' add dual row and column
                        ABPOMQM5.ssColumnforeColor(grid, .ColumnCount - 1, ABPOMQM5.solClranswer2)

                        ycname(ncols + 1) = "Dual"
                        If DrawDeclIOV5.booknumber = 5 Then ycname(ncols + 1) = "Shadow Price"
                        For icol = 1 To .ColumnCount - 1
                            .Columns(icol).Name = ycname(icol)
                        Next icol
                    Else
                        For icol = 1 To nc - 1
                            .Columns(icol).Name = ycname(icol)
                        Next icol

                    End If
' The label closes the LP case, so the jump from above leaves the Select without running the
' general layout.
zzzgot:
                Case "TRA", "ASS"
                    ' Rows start at nrows − 1; for transportation a dummy row or dummy column each
                    ' add one to the matching count.
                    Dim irow2 As Object = nrows - 1
                    nc = ncols
                    If DrawDeclIOV5.yext = "TRA" Then
                        If dummyrow Then irow2 = irow2 + 1
                        If dummycol Then nc = nc + 1
                    End If
                    ABPOMQM5.ssCreate(grid, irow2, nc)

                    ABPOMQM5.ssSetGridSizes(ABPOMQM5.output3.Problem, 0, 0, 0)

                    For icol = 1 To .ColumnCount - 1
                        .Columns(icol).Name = ycname(icol)
                    Next icol

            End Select

            ' Whatever Name each case set becomes the visible header text.
            For icol = 0 To .ColumnCount - 1
                .Columns(icol).HeaderText = .Columns(icol).Name
            Next icol


            ABPOMQM5.readytoload3 = True
            ABPOMQM5.ssAllowInput(grid, 0)
            ' Loading runs only after the flag is True and the headers are in place.
            loadRowOutput3()

            ' Only the LP family has its columns resized to fit their contents after loading.
            Select Case yext
                Case "LIN", "MIX", "INT"
                    ABPOMQM5.output3.Problem.AutoResizeColumns()
            End Select

        End With
    End Sub
    Sub createresults4()

        Dim j, icol, irow As Integer
        Dim firstvar As Integer
        Dim y2, y3, y4 As Integer
        Dim sDiag As String
        Dim savedColor As Color
        Dim grid As DataGridView = ABPOMQM5.output4.Problem

        With grid
            ' The label's text and colour are saved first because the LP case replaces them and
            ' the end of the Sub restores them.
            sDiag = results.rInstructionv5.Text
            savedColor = results.rInstructionv5.BackColor


            ' Exiting here happens after the save but before any change, so the label needs no
            ' restoring.
            If skipResults4 = 1 Then Exit Sub
            ABPOMQM5.output4.lblTitle.Text = ""

            Dim nheader As Integer = 2
            ABPOMQM5.readytoload4 = False

            Select Case yext
                Case "WAI" ' waitline iteration
                    ' One column per server count 1..qNumServe after column 0; column 0 is widened
                    ' by a third, for example 90 to 120.
                    ABPOMQM5.ssCreate(grid, 5, ABPOMQM5.qNumServe + 1)
                    ABPOMQM5.ssSetGridSizes(grid, 1, 0, 0)
                    For icol = 1 To ABPOMQM5.qNumServe
                        .Columns(icol).Name = Str(icol)
                    Next icol
                    .Columns(0).Width = .Columns(0).Width * 1.33

                Case "FOR"
                    If DrawDeclIOV5.submodel = 1 Then
                        ABPOMQM5.ssCreate(grid, nrows, 9)
                        ABPOMQM5.ssSetGridSizes(grid, 0.8, 0, 0)
                        ABPOMQM5.ssAllowInput(grid, 0)

                        .Columns(0).Name = ycname(0) ' Period number
                        .Columns(1).Name = ycname(1) ' Actual
                        .Columns(2).Name = "Forecast"
                        .Columns(3).Name = "Error"
                        .Columns(4).Name = "Cum error"
                        If Krajewski Then .Columns(4).Name = "Cum fore err"
                        .Columns(5).Name = "Cum abs error"
                        .Columns(6).Name = "Cum Abs"
                        .Columns(7).Name = "MAD"
                        .Columns(8).Name = "Track Signal"

                    ElseIf DrawDeclIOV5.submodel = 2 Then
                        ' REGRESSION

                        ABPOMQM5.ssCreate(grid, nrows + 3, ncols + 6)

                        ' Columns 0 to ncols + 1 take the input names and four computed columns
                        ' follow, filling all ncols + 6 indices; with ncols = 2 that is 8 columns,
                        ' extras at 4 to 7.
                        For j = 0 To ncols + 1
                            .Columns(j).Name = ycname(j)
                        Next j
                        .Columns(ncols + 1 + 1).Name = "(y-yBAR)^2"
                        .Columns(ncols + 1 + 2).Name = "yHAT"
                        .Columns(ncols + 1 + 3).Name = "(y-yHAT)^2"
                        .Columns(ncols + 1 + 4).Name = "(yHAT-yBAR)^2"

                        ABPOMQM5.ssColumnforeColor(grid, ncols + 1 + 1, ABPOMQM5.solClranswer2)
                        ABPOMQM5.ssColumnforeColor(grid, ncols + 1 + 2, ABPOMQM5.solClranswer)
                        ABPOMQM5.ssColumnforeColor(grid, ncols + 1 + 3, ABPOMQM5.solClranswer)
                        ABPOMQM5.ssColumnforeColor(grid, ncols + 1 + 4, ABPOMQM5.solClranswer)

                    End If ' regression

                Case "TRA"
                    ' Each iteration takes nrows + 1 rows, or nrows + 2 with a dummy row: nrows 3
                    ' and 4 iterations give 16 rows, or 20 with the dummy row.
                    irow = (nrows + 1) * tr_numiter
                    If dummyrow Then irow = (nrows + 1 + 1) * tr_numiter
                    nc = ncols - 1
                    If dummycol Then nc = nc + 1
                    ABPOMQM5.ssCreate(grid, irow, nc + 1)
                    ABPOMQM5.ssSetGridSizes(grid, 0.8, 0, 0)
                    ABPOMQM5.ssAllowInput(grid, 0)
                    For icol = 1 To nc
                        .Columns(icol).Name = ycname(icol)
                    Next icol

                Case "LIN", "MIX", "INT"

                    ' DoEvents lets the label repaint before the possibly large tableau grid is
                    ' built.
                    results.rInstructionv5.Text = "Creating Iteration Table"
                    results.rInstructionv5.BackColor = Color.White
                    System.Windows.Forms.Application.DoEvents()

                    y2 = nrows
                    y3 = ABPOMQM5.var
                    If DrawDeclIOV5.booknumber = 1 Then y2 = y2 - 1
                    y4 = y3 + 1
                    y4 = y4 + 1
                    ' Each iteration gets a block of nrows + 3 rows, and there are var + 2 columns
                    ' in all.
                    ABPOMQM5.ssCreate(grid, (nrows + 3) * maxiter, y4)
                    ABPOMQM5.ssAllowInput(grid, 0)
                    .Columns(0).Width = .Columns(2).Width

                    .Columns(0).Name = "Cj"
                    ' With Taylor, Quantity sits at column 2 and variables at columns 3 to var +
                    ' 1; otherwise variables occupy columns 2 to var and Quantity takes the last
                    ' column, var + 1.
                    If DrawDeclIOV5.Taylor Then
                        firstvar = 2
                        j = 2
                    ElseIf DrawDeclIOV5.Render Then
                        firstvar = ABPOMQM5.var + 1
                        j = 1
                    Else
                        firstvar = ABPOMQM5.var + 1
                        j = 1
                    End If
                    .Columns(1).Name = "Basic Variables"
                    .Columns(firstvar).Name = vbCr & "Quantity"

                    For icol = 1 To y3 - 1
                        ' Each variable header stacks its Cj value over its name, split by vbCr.
                        .Columns(icol + j).Name = Str(cjs(icol)) + vbCr + ycn(icol)
                    Next icol

                    .Columns(0).Width = .Columns(2).Width

                Case "MAR"
                    ' The row count is nrows + 3·ntrans + 7; nrows 3 and ntrans 2 give 16 rows,
                    ' with no column names set here.
                    ABPOMQM5.ssCreate(grid, nrows + 2 + (ntrans + 1) + (ntrans + 2) + (ntrans + 2), ncols)
                    ABPOMQM5.ssSetGridSizes(ABPOMQM5.output4.Problem, 0, 0, 0)

                Case "GAM"
                    ' After the strategy columns, ncols + 1 holds each row minimum and ncols + 2
                    ' the maximin.
                    ABPOMQM5.ssCreate(grid, nrows + 3, ncols + 3)
                    For icol = 1 To ncols
                        .Columns(icol).Name = ycname(icol)
                    Next icol
                    .Columns(ncols + 1).Name = "Row Minimum"
                    ABPOMQM5.ssColumnforeColor(grid, ncols + 1, ABPOMQM5.solClranswer)

                    .Columns(ncols + 1 + 1).Name = "Maximin"
                    ABPOMQM5.ssColumnforeColor(grid, ncols + 1 + 1, ABPOMQM5.solClranswer)

                    ABPOMQM5.ssSetGridSizes(ABPOMQM5.output4.Problem, 0, 0, 0)

                Case "ASS"
                    Dim nr As Integer = nrows
                    Dim nc1 As Integer = 3
                    If DrawDeclIOV5.yext = "TRA" Then
                        nr = tr_listcount
                        nc1 = 5
                    End If
                    ' Three columns by default: job, assignment, and cost or profit.
                    ABPOMQM5.ssCreate(grid, nr, nc1)

                    ABPOMQM5.ssSetGridSizes(ABPOMQM5.output4.Problem, 0, 0, 0)

                    For icol = 1 To .ColumnCount - 1
                        ABPOMQM5.ssColumnforeColor(grid, icol, ABPOMQM5.solClranswer)
                    Next icol
                    .Columns(0).Name = "JOB"
                    .Columns(1).Name = "Assigned to"
                    ' A minmaxtog of 2 labels the value column Cost; any other value labels it
                    ' Profit.
                    If minmaxtog = 2 Then
                        .Columns(2).Name = "Cost"
                    Else
                        .Columns(2).Name = "Profit"
                    End If

                Case "DEC"

                    ' The non-Krajewski layout adds one row and the Expected Regret column.
                    If Krajewski = False Then
                        ABPOMQM5.ssCreate(grid, nrows + 2, ncols + 3)
                    Else
                        ABPOMQM5.ssCreate(grid, nrows + 1, ncols + 2)
                    End If
                    For icol = 1 To ncols
                        .Columns(icol).Name = ycname(icol) & " Regret"
                    Next icol
                    .Columns(ncols + 1).Name = "Maximum Regret"
                    If Krajewski = False Then
                        .Columns(ncols + 2).Name = "Expected Regret"
                    End If
                    ABPOMQM5.ssColumnforeColor(grid, ncols + 1, ABPOMQM5.solClranswer)
                    ABPOMQM5.ssSetGridSizes(ABPOMQM5.output4.Problem, 1, 0, 0)


            End Select

            '  All cases:

            If yext <> "DEC" And yext <> "WAI" Then
                ' Models other than DEC and WAI have their sizes reset here with 0.8, after any
                ' sizing in their case; DEC and WAI keep theirs and get column 0 sized to all its
                ' cells.
                ABPOMQM5.ssSetGridSizes(ABPOMQM5.output4.Problem, 0.8, 0, 0)
            Else
                .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            End If


            ABPOMQM5.ssAllowInput(grid, 0)

            For icol = 0 To .ColumnCount - 1
                .Columns(icol).HeaderText = .Columns(icol).Name
            Next icol

            ' The flag turns True only once headers are copied, just before the refresh and load.
            ABPOMQM5.readytoload4 = True

            ABPOMQM5.output4.Problem.Refresh()
            loadRowOutput4()

            ' Restores the label saved at the start, undoing the LP progress message.
            results.rInstructionv5.Text = sDiag
            results.rInstructionv5.BackColor = savedColor
        End With
    End Sub

End Module
