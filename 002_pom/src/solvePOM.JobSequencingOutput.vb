' Solves a job-sequencing problem and writes the schedule into the output grid. When Eldavex is
' set and minmaxtog is 1, the work is handed to jobSolveKRM. Otherwise the routine fixes the
' shared column-index globals, runs SolveJobHR once per single-machine rule except 4, and then
' runs it for the selected rule. It then reads bjob and a, which that final call leaves behind, to
' build the sequence text and the per-job, total, average and summary rows. Because method is
' shared state, it is temporarily reused, offset by 10 and remapped along the way, so the order of
' these steps matters.
Partial Module solvePOM
    Public Sub slvjobout()
        Dim bi, i, bj As Integer
        Dim formtiming As DataGridView
        Dim colfract As Single
        Dim icol, irow, chscrollht As Integer
        Dim ps As String
        Dim k, it, it1 As Integer
        Dim valpt As Single
        Dim istart, imax As Integer
        Dim ib As Object
        Dim jmax As Integer
        Dim lr As Integer
        Dim t As Integer

        ' When both flags hold, everything is delegated to jobSolveKRM and formtiming is never
        ' assigned, so the closing row-height tally is skipped as well.
        If (Eldavex And minmaxtog = 1) Then
            jobSolveKRM()
        Else
            ' Only indices 1 to 10 get ordinal words, which is why order positions switch to plain
            ' numbers once nrows exceeds 10.
            forder = New Object(10) {}
            showsteps = New Object(nrows, 3) {}
            imax = 100
            jmax = 2
            bjob = New Integer(imax) {}
            f = New String(jmax - 1, jmax - 1) {}

            'read in realtime titles and columns of table
            forder(1) = "first"
            forder(2) = "second"
            forder(3) = "third"
            forder(4) = "fourth"
            forder(5) = "fifth"
            forder(6) = "sixth"
            forder(7) = "seventh"
            forder(8) = "eighth"
            forder(9) = "ninth"
            forder(10) = "tenth"
            ' These globals fix the column of a, and of the grid, that holds each quantity; the
            ' output loop below indexes by them.
            jReceived = 1
            jPtime = 2
            jdue = 3
            jOps = 4
            jSlack = 5
            jSlackO = 6
            jOrd = 7
            jTime = 8
            jFin = 9
            jLate = 10
            jStop = jLate
            ' In the two-column form, value1 is cleared, output stops at column 5 and method is
            ' raised by 10 before solving; the 10 is taken off again after SolveJobHR.
            If (ncols = 2) Then
                value1 = 0
                jStop = 5
                method = method + 10
            End If
            jStart = jOrd

            lr = nrows + 1
            ' i keeps the chosen rule because method doubles as the loop counter for calling
            ' SolveJobHR with rules 1 to 8; rules above 10 (two-column) skip this sweep.
            If (method > 0 And method < 11 And ncols <> 2) Then
                'always solve everything but complex one (4)

                i = method
                method = 1
                Do While method <= 8
                    If (method = 4) Then
                        'do nothing
                    Else
                        SolveJobHR()
                    End If
                    method = method + 1
                Loop

                method = i

            End If

            ' This final solve must come after the sweep, because the bjob order and the a values
            ' it leaves are what everything below reads.
            SolveJobHR()

            If method > 10 Then
                method = method - 10
            End If

            yseq = ""
            ' bjob(it) is the row of the job placed it-th; e.g. bjob 3,1,2 with names A,B,C gives
            ' "C, A, B".
            For it = 1 To nrows
                bi = bjob(it)
                yseq = yseq + yrname(bi)

                If it < nrows Then yseq = yseq + ", "
            Next it

            output1.text1.Text = "Sequence: " + yseq

            'store job sequence
            If method < 11 Then jobSequence(method) = yseq

            output1.Label1.Visible = True
            output1.Label1.Text = "Sequence: " + yseq
            formtiming = output1.Problem

            ' Rows are the nrows jobs plus total, average, a blank spacer and two summary rows;
            ' the two-column form needs only jobs plus a total row.
            icol = nrows + 5
            If ncols = 2 Then icol = nrows + 1
            ssCreate(formtiming, icol, 11)

            ' Rules 3, 4 and 8 get a smaller fraction, matching the extra slack,
            ' slack-per-operation or critical-ratio columns they show.
            colfract = 0.8
            If (method = 3) Then colfract = 0.75
            If (method = 4) Then colfract = 0.7
            If (method = 8) Then colfract = 0.7

            ssAllowInput(formtiming, 0)
            ssSetGridSizes(formtiming, colfract, 0, 0)
            For bj = 5 To 10
                ssColumnforeColor(formtiming, bj, solClranswer2)
            Next

            ycname(jSlack) = "Slack"
            If (method = 8) Then ycname(jSlack) = "Critical Ratio"
            ycname(6) = "Slack per operation"
            ycname(7) = "Order"
            ycname(8) = "Flow time"
            ycname(9) = "End time"
            ycname(10) = "Late"

            ' The two-column form reuses columns 3 to 5 for order and the two "Done" times and
            ' hides every column from 6 on.
            If (ncols = 2) Then
                formtiming.Columns(4).Visible = True
                formtiming.Columns(5).Visible = True
                ycname(3) = "Order"
                ycname(4) = "Done " + ycname(1)
                ycname(5) = "Done " + ycname(2)
                For bj = 6 To formtiming.ColumnCount - 1
                    formtiming.Columns(bj).Visible = False
                Next
                ssColumnforeColor(formtiming, 3, solClranswer)

            Else
                formtiming.Columns(4).Visible = False
                formtiming.Columns(5).Visible = False

                ' And binds tighter than Or, so the slack column shows only for rules 3, 4 and 8.
                If (method < 3 Or method > 4 And method <> 8) Then
                    formtiming.Columns(5).Visible = False 'check if this column (slack) should be visible
                Else
                    formtiming.Columns(5).Visible = True
                End If

                If method <> 4 Then
                    formtiming.Columns(6).Visible = False 'slack operation column  not visible unless complex method
                Else
                    formtiming.Columns(6).Visible = True
                End If

                ' The end-time column is hidden when value1 is 0, matching the loop below, which
                ' never writes jFin in that case.
                If (value1 = 0) Then
                    formtiming.Columns(9).Visible = False
                Else
                    formtiming.Columns(9).Visible = True
                End If


            End If
            For irow = 1 To 10
                formtiming.Columns(irow).Name = ycname(irow)
            Next
            formtiming.Visible = True

            ssSetGridSizes(formtiming, colfract, 0, 0)

            If minmaxtog = 1 Then
                formtiming.Columns(0).Width = 2 * formtiming.Columns(0).Width
            End If

            formtiming.Refresh()


            ' These remappings run after the sequence is stored and the columns are laid out, so
            ' they only change the method tests inside the output loop.
            If (Render And method >= 4) Then
                method = method - 1
            End If


            If (Eldavex And method = 8) Then
                method = 6
            End If


            'output the solutions
            For nn = 0 To formtiming.RowCount - 1
                i = nn
                ' If readytoload turns false, the fill stops at once, leaving later rows and the
                ' row-height tally undone.
                If (Not readytoload) Then
                    Exit Sub
                End If
                k = nn + 1
                Select Case k
                    Case Is <= nrows
                        formtiming.Item(0, nn).Value = yrname(k)
                        formtiming.Item(1, nn).Value = hFrmt(a(k, 1))
                        formtiming.Item(2, nn).Value = hFrmt(a(k, 2))

                        If ncols = 4 Or ncols = 5 Then
                            formtiming.Item(3, nn).Value = a(k, 3)
                            istart = jStart
                            If istart < 1 Then istart = 1
                            ' jStart is jOrd, so for four or five columns the loop covers order,
                            ' flow, end and late (7 to 10).
                            For ib = istart To jStop
                                ' A positive lateness value gets foreground color 255 in its late
                                ' cell.
                                If (ib = jLate And a(k, jLate) > 0) Then
                                    ssRowCellForeColor(formtiming, nn, ib, 255)
                                End If
                                If (ib = jFin And value1 = 0) Then
                                    'do not write missing variable column
                                ElseIf (ib <> jSlackO Or method = 4) Then
                                    If ib <> jOrd Then
                                        formtiming.Item(ib, nn).Value = hFrmt(a(k, ib))
                                    ElseIf (ib = jOrd And nrows > 10) Then
                                        formtiming.Item(ib, nn).Value = hFrmt(a(k, ib))
                                    Else
                                        formtiming.Item(ib, nn).Value = forder(a(k, ib))
                                    End If
                                End If
                            Next ib
                        Else
                            ' For other column counts, passes 4 and 5 write the two completion
                            ' times and pass 6 writes the order into column 3.
                            For it1 = 4 To 6
                                If (it1 < 6) Then
                                    formtiming.Item(it1, nn).Value = hFrmt(a(k, it1))
                                ElseIf (it1 = 6 And nrows > 10) Then
                                    formtiming.Item(3, nn).Value = a(k, jOrd)
                                Else
                                    formtiming.Item(3, nn).Value = forder(a(k, jOrd))
                                End If
                            Next
                        End If
                    ' The two-column total row shows both machine totals and the makespan job_tm;
                    ' otherwise it shows the totals that row nrows+1 of a holds for processing,
                    ' flow, end and late.
                    Case nrows + 1
                        If (ncols = 2) Then
                            formtiming.Item(0, nn).Value = "Total"
                            formtiming.Item(1, nn).Value = jobTotTimeM1
                            ssRowCellForeColor(formtiming, nn, 1, solClranswer2)
                            formtiming.Item(2, nn).Value = jobTotTimeM2
                            ssRowCellForeColor(formtiming, nn, 2, solClranswer2)
                            formtiming.Item(4, nn).Value = "Makespan"
                            ssRowCellForeColor(formtiming, nn, 4, solClranswer)
                            ssRowCellForeColor(formtiming, nn, 5, solClranswer)
                            formtiming.Item(5, nn).Value = hFrmt(job_tm)
                        Else
                            formtiming.Item(0, nn).Value = "TOTAL  "
                            ssRowCellForeColor(formtiming, nn, jPtime, solClranswer)
                            formtiming.Item(jPtime, nn).Value = hFrmt(a(nrows + 1, jPtime))

                            ssRowCellForeColor(formtiming, nn, jTime, solClranswer)
                            formtiming.Item(jTime, nn).Value = hFrmt(a(nrows + 1, jTime))
                            ssRowCellForeColor(formtiming, nn, jFin, solClranswer)
                            formtiming.Item(jFin, nn).Value = hFrmt(a(nrows + 1, jFin))
                            ssRowCellForeColor(formtiming, nn, jLate, solClranswer)
                            formtiming.Item(jLate, nn).Value = hFrmt(a(nrows + 1, jLate))
                        End If
                    ' Averages divide the row nrows+1 totals by the job count, e.g. total flow 30
                    ' over 5 jobs gives 6; this row exists only when the grid has nrows+5 rows.
                    Case nrows + 2
                        formtiming.Item(0, nn).Value = "AVERAGE"

                        ssRowCellForeColor(formtiming, nn, jTime, solClranswer)
                        formtiming.Item(jTime, nn).Value = hFrmt(a(nrows + 1, jTime) / nrows)

                        ssRowCellForeColor(formtiming, nn, jFin, solClranswer)
                        formtiming.Item(jFin, nn).Value = hFrmt(a(nrows + 1, jFin) / nrows)

                        ssRowCellForeColor(formtiming, nn, jLate, solClranswer)
                        formtiming.Item(jLate, nn).Value = hFrmt(a(nrows + 1, jLate) / nrows)
                    ' Spacer row left blank.
                    Case nrows + 3
                    Case nrows + 4
                        If value1 > 1 Then
                            ps = " (since the starting date)"
                        Else
                            ps = ""
                        End If
                        ' Average jobs in system is the summed end times over the makespan; a
                        ' nonzero value1 first shifts each end time back by value1-1. Example: 4
                        ' jobs, value1 3, end total 40 gives 40-8=32, and with job_tm 16 the
                        ' result is 2.
                        If job_tm > 0 Then
                            formtiming.Item(0, nn).Value = "Average # jobs in system" + ps
                            ssRowCellForeColor(formtiming, nn, 1, solClranswer)
                            If (value1 = 0) Then
                                valpt = a(nrows + 1, jFin)
                            Else
                                valpt = a(nrows + 1, jFin) - nrows * (value1 - 1)
                            End If

                            formtiming.Item(1, nn).Value = hFrmt(valpt / job_tm)
                        End If
                    Case nrows + 5
                        If value1 > 1 Then
                            ps = " (since the starting date)"
                        Else
                            ps = ""
                        End If

                        ' Utilization is the makespan over the same adjusted end-time sum as a
                        ' percent; with the numbers above, 100*16/32 gives 50%.
                        If a(nrows + 1, jTime) > 0 Then
                            formtiming.Item(0, nn).Value = "Utilization" + ps
                            ssRowCellForeColor(formtiming, nn, 1, solClranswer)
                            If (value1 = 0) Then
                                valpt = a(nrows + 1, jFin)
                            Else
                                valpt = a(nrows + 1, jFin) - nrows * (value1 - 1)
                            End If
                            formtiming.Item(1, nn).Value = hFrmt(100 * job_tm / valpt) + "%"
                        End If

                End Select
            Next nn

        End If

        ' formtiming is set only on the non-KRM path. The height is the header plus every row
        ' height, scaled by 1.3, and stays in a local.
        If formtiming IsNot Nothing Then
            chscrollht = formtiming.ColumnHeadersHeight
            For t = 0 To output1.Problem.RowCount - 1
                chscrollht = chscrollht + output1.Problem.Rows(t).Height
            Next t

            chscrollht = chscrollht * 1.3
        End If

    End Sub



End Module
