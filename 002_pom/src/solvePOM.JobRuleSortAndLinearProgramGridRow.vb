Imports System.Math
Partial Module solvePOM
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub krmSolveProblem()
        Dim i_loadrow As Short 'OM manager job screens only
        Dim xkey, rec_time, spt As Integer
        Dim jkey As Integer
        Static tmax As Object
        Static T45 As Boolean
        Dim p1, p2, j, J1, cjs1, Z, p, fj, fjj, rti, jp As Object
        Dim viol_flag As Boolean
        Dim irow, jrow, i, jOp, minmax, wrow, addtoslack, kk, ridx As Integer
        Dim firstrow As Integer = 1
        Dim tcd As Object
        Dim fmdc, bmdc, js, fs, fdc As Object, jsn As Integer, jloadrow As Integer

        '==================================================================
        Dim qdate, wdate As Date
        Dim days As Long
        '==================================================================
        For irow = 1 To nrows
            ' bjob starts as the identity order 1..nrows; the sort permutes it and the job data in
            ' a() never moves.
            a(irow, 0) = irow
            a(irow, jOrd) = irow 'changed from jOrd 11/10/11
            bjob(irow) = irow
        Next irow

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 1
        'How needed?
        If ncols = 2 Then method = 0 ' nrule 7
        ' earliest possible start date
        minmaxtog = 1 'its a min rule
        Select Case method  ' nrule 28 - which rule to use as a sort key
            Case 2
                jkey = jPtime
            Case 1
                jkey = jReceived
            Case 4 ' MST--slack -  slack = Due Date - now - process time
                ' put the slack values into the a() array 5/15/13
                For irow = 1 To nrows
                    ' Slack is due date minus shop time, e.g. due 20, shop time 8 gives 12; with 3
                    ' operations slack per operation is 4.
                    a(irow, jSlack) = a(irow, jdue) - a(irow, jShopTime)
                Next irow
                For irow = 1 To nrows
                    If a(irow, jOps) > 0 Then
                        a(irow, jSlackO) = a(irow, jSlack) / a(irow, jOps)
                    Else
                        ' Jobs with no remaining operations get a huge ratio so the ascending sort
                        ' puts them last.
                        a(irow, jSlackO) = 999999.0!
                    End If
                Next irow
                jStart = jSlack
                jkey = jSlackO
            Case 3 ' earliest due date
                jkey = jdue
            Case 5
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 19
                Dim zerotmZ As Boolean
                zerotmZ = False
                For irow = 1 To nrows
                    If a(irow, jShopTime) = 0 Then
                        zerotmZ = True
                        ' A zero shop time would divide by zero, so the job gets a huge ratio and
                        ' sorts last.
                        a(irow, jCR) = 999999.0!
                    Else
                        ' Critical ratio, e.g. due 12 over shop time 4 gives 3.
                        a(irow, jCR) = a(irow, jdue) / a(irow, jShopTime)
                    End If
                Next irow

                ' put the processingTime into start ?
                jStart = jSlack
                jkey = jCR

        End Select

begin_Schedule_Jobs:
        '→
        '→ Common Code functions based upon sort order determined above 
        '→
        '%Schedule and Sort Jobs by Rule %
        '==================================================================
        ' do a bubble sort on rules
        '   A = 1   'earliest received
        '   A = 2   'SPT
        '   A = 3   'earliest due date
        '   A = 4   'MST or slack time --process time and due date
        '   A = 5   'cr or critical score
        '==================================================================
        '        '?                 primary job sort criteria index
        '=================================================================
        Dim swp As Boolean 'swap flag                                              
        ' Bubble sort over the bjob index list, not over a() rows; passes repeat until one makes
        ' no swap. Only strict comparisons swap, so tied jobs keep their input order.
        Do
            swp = False

            For jrow = 1 To (nrows - 1)
                irow = bjob(jrow)
                jsn = bjob(jrow + 1)
                Select Case method
                    ' Methods 2 to 5 sort ascending on the key; method 1 sorts descending. Method
                    ' 0 matches no case, so no swaps happen and jobs stay in input order.
                    Case 2, 3, 4, 5
                        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 20
                        'Update job number and sort order number in defaults
                        If a(irow, jkey) > a(jsn, jkey) Then
                            SWAP(bjob(jrow), bjob(jrow + 1))
                            swp = True
                        End If
                    Case 1
                        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 21
                        'Update job number and sort order number in defaults
                        If a(irow, jkey) < a(jsn, jkey) Then
                            SWAP(bjob(jrow), bjob(jrow + 1))
                            swp = True
                        End If
                End Select
            Next jrow

        Loop Until Not (swp)
        '*****************************************************************
        '          changedata to OMQM order only
        '*****************************************************************
        p1 = 0
        p2 = 0
        p2 = value1
        For jrow = 1 To nrows
            '***********************************************
            irow = bjob(jrow)
            a(irow, jOrd) = jrow
            ' Jobs run back to back from time 0, so finish is the running sum of processing times,
            ' e.g. times 3, 5, 2 finish at 3, 8, 10.
            p1 = p1 + a(irow, jPtime)
            a(irow, jFin) = p1
            'find Flow time and lateness
            a(irow, jFlow) = a(irow, jFin) + a(irow, jReceived)
            a(irow, jTime) = a(irow, jFin)
            a(irow, jLate) = 0
            ' A due date of 0 means no due date, so late and early stay 0 for that job.
            If a(irow, jdue) > 0 And a(irow, jFin) > a(irow, jdue) Then
                a(irow, jLate) = a(irow, jFin) - a(irow, jdue)
            End If
            a(irow, jEarly) = 0
            If a(irow, jdue) > 0 And a(irow, jFin) < a(irow, jdue) Then
                a(irow, jEarly) = -a(irow, jFin) + a(irow, jdue)
            End If
            If a(irow, jdue) > 0 Then
                ' Pickup is the later of finish and due date; with no due date the column keeps
                ' its existing value.
                a(irow, jPickup) = a(irow, jFin)
                If a(irow, jdue) > a(irow, jPickup) Then
                    a(irow, jPickup) = a(irow, jdue)
                End If
            End If
        Next jrow
        '=================================================================
        ' Summary statistics on screen
        '=================================================================
        For jp = 1 To jStop 'zero statistic row--attempt 5/23/2014
            ' Row nrows + 1 holds column totals and is cleared first so a repeated run does not
            ' add onto old totals.
            a(nrows + 1, jp) = 0
        Next jp
        job_tm = 0
        For irow = 1 To nrows
            job_tm = job_tm + a(irow, jPtime)
            For js = 1 To jStop
                ' Every column up to jStop is summed, but only the flow, early, late and pickup
                ' totals are used below.
                a(nrows + 1, js) = a(nrows + 1, js) + a(irow, js)
            Next js
        Next irow

        ' Averages over all jobs, e.g. flows 3, 8, 10 give 7.
        jobSummary(method, 1) = a(nrows + 1, jFlow) / nrows  'av flow time
        jobSummary(method, 2) = a(nrows + 1, jEarly) / nrows 'av early time
        jobSummary(method, 3) = a(nrows + 1, jLate) / nrows  'av  late  time
        ' Guards the ratios against a zero total processing time.
        If job_tm > 0 Then
            jobSummary(method, 4) = a(nrows + 1, jFlow) / job_tm 'av flow time/ptime
        End If
        If job_tm > 0 Then
            jobSummary(method, 5) = a(nrows + 1, jPickup) / job_tm 'av flow time/ptime
        End If
        ' With no idle time the makespan equals the total processing time.
        makespan = job_tm
        yseq = ""
        For jrow = 1 To nrows
            irow = bjob(jrow)
            yseq = yseq + yrname(irow)
            If jrow < nrows Then yseq = yseq + ", "
        Next jrow

        output1.text1.Visible = False 'clean up header for sequence
        output1.text1.Width = output1.Width - 250
        output1.text1.Text = "Sequence: " + yseq
        output1.Label1.Top = output1.Problem.Top + output1.Problem.Height
        output1.Label1.Text = "Sequence: " + yseq
        output1.Label1.Visible = False
        ' Stored per method so the sequences of different rules can be compared.
        jobSequence(method) = yseq
    End Sub
    Private Sub lploadgridrow(ByVal Problem As DataGridView, ByVal Row As Integer)
        ' Any error from here on is ignored and the next statement runs, so a bad index or cell
        ' leaves that cell unchanged instead of stopping the load.
        On Error Resume Next
        Dim h As String
        Dim ridx, i1, mmm As Integer
        Dim fvar As Single
        Dim zt As Single
        Dim jr, Cols As Integer, brc, z_brc, zz1 As Integer
        Dim zzz As Object

        ' Row is the zero-based grid row; i1 = Row + 1 is the one-based index into the arrays.
        jr = Row 'row goes from 0->nrows -->(row + 1) -> (nrows + 1)
        If Not readytoload Then Exit Sub
        If i_iterate <> -1 Then
            If Taylor Then
                ' find the new name for each column header and variables values
                i1 = (Row + 1)
                ' One variable per row: the first ncols - 2 rows are decision variables, the next
                ' nrows are slack or surplus, and any later row shows the objective.
                If i1 <= ncols - 2 Then
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 48
                    '80
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 50
                    Problem.Columns(0).HeaderText = ycn(i1)
                    If ivlist(i1) = 1 Then
                        Problem.Columns(1).HeaderText = "Basic"
                    Else
                        Problem.Columns(1).HeaderText = "NONBasic"

                    End If
                    ' end of Column Header name
                    Problem.Columns(2).HeaderText = hFrmt(xxxx(i1))

                ElseIf i1 <= ncols - 2 + nrows Then ' now for the header in the slack section
                    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 52
                    '80 now for the header in the slack section
                    z_brc = (i1 - ncols + 2)
                    Problem.Columns(0).HeaderText = yrn(z_brc)
                    Problem.Columns(2).HeaderText = hFrmt(slacksurp(z_brc))
                    If irlist(z_brc) = 1 Then
                        Problem.Columns(1).HeaderText = "Basic"
                    Else
                        Problem.Columns(1).HeaderText = "NONBasic"
                    End If

                Else
                    Problem.Columns(0).HeaderText = "Optimal Value (Z)"
                    Problem.Columns(2).HeaderText = hFrmt(Abs(-dlp(0, var)))
                End If
                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 54
                ' end of change(end of non zero values 7/13/2015)
                Exit Sub
            End If
            '****************************************************************
            ' load or update values in the screen
            '****************************************************************
            '  Need a formatted output here 7/14/2015
            '****************************************************************
            i1 = (Row + 1)
            Problem.Columns(0).HeaderText = yrname(i1 - addtoprow)
            For brc = 1 To nload
                ' addtoprow shifts the grid row onto the matching a() row.
                Problem(brc, Row).Value = hFrmt(a(i1 - addtoprow, brc))
                If results.zeroesTSB.Checked = True And a(i1 - addtoprow, brc) = 0 Then Problem.Columns(brc).HeaderText = " "

                If brc = ncols - 1 Then
                    If i1 > 1 Then
                        ' Column ncols - 1 holds a code indexing signs(); the first row has no
                        ' sign.
                        Problem(brc, Row).Value = signs(CInt(a(i1 - addtoprow, brc)))
                    Else
                        Problem(brc, Row).Value = ""
                    End If
                End If
                ' For these file types the first row is left blank from column ncols on.
                If (yext = "LIN" Or yext = "INT" Or yext = "MIX") And brc >= ncols And i1 = 1 Then
                    Problem(brc, Row).Value = ""
                End If
                If (yext = "LIN" Or yext = "INT" Or yext = "MIX") And brc >= ncols - 1 And i1 = (nrows + 2) Then
                    Problem(brc, Row).Value = ""
                End If
            Next brc
            ' While stepping, the solution row and dual headers are not updated.
            If stepwaspushed Then Exit Sub

            If i1 = nrows + 2 Then ' solution row at bottom of output
                Problem.Columns(0).HeaderText = "Solution->"
                ssRowCellForeColor(Problem, i1, 0, solClranswer)
                For zzz = 1 To ncols - 2
                    ssRowCellForeColor(Problem, i1, zzz, solClranswer)
                    h = hFrmt(xxxx(zzz))
                    If Len(h) = 0 Then h = "0"
                    Problem(zzz, Row).Value = h
                Next zzz
                ' Solution Objective Function value
                If minmaxtog = 1 Then
                    ' When minmaxtog is 1 the stored objective is negated before display.
                    h = hFrmt(-dlp(0, var))
                Else
                    h = hFrmt(dlp(0, var))
                End If
                ssRowCellForeColor(Problem, i1, ncols, solClranswer)
                Problem.Columns(ncols).HeaderText = h
            ElseIf i1 <> 1 Then
                h = hFrmt(xdual(i1 - 1))
                If Len(h) = 0 Then h = "0"
                ' Column headers are shared by every row, so each call overwrites this header and
                ' the value from the last row loaded is the one shown.
                Problem.Columns(ncols + 1).HeaderText = h
            End If
            Exit Sub
        End If
        ' brc3 shifts tableau values right past the leading columns and brc2 is the
        ' right-hand-side column; if both flags are set the Render offsets apply.
        If Taylor Or Render Then ' put simplex data in the column/row
            Dim brc2, brc3 As Integer 'amount to be added to a column number
            '            depending upon view type -
            If Taylor Then
                brc2 = 2 'for Taylor style
                brc3 = 2
            End If

            If Render Then 'screen display
                brc2 = var + 1
                brc3 = 1
            End If
            i1 = (Row + 1)
            Select Case i1
                Case nrows + 2
                    'cj-zj values at top of simplex tableau
                    '                            not for revised simplex
                    Problem(1, Row).Value = "cj-zj"
                    Problem(0, Row).Value = ""
                    For zzz = 1 To var - 1

                        zt = dlp(0, zzz)
                        Problem(zzz + brc3, Row).Value = hFrmt(zt)
                    Next zzz

                Case nrows + 1
                    'show net evaluation zj row at bottom of simplex 
                    Problem(1, Row).Value = "zj"
                    Problem(0, Row).Value = ""
                    For zzz = 1 To var - 1
                        ' zj is cj minus the stored cj - zj value.
                        Problem(zzz + brc3, Row).Value = hFrmt(cjs(zzz) - dlp(0, zzz))
                    Next zzz
                    'last value is the maxz for maximization
                    Problem(brc2, Row).Value = hFrmt(Abs(-dlp(0, var)))

                Case Else
                    'basic ycn() names in second column
                    'cj values in first column
                    Problem(1, Row).Value = ycn(varBasic(i1))
                    Problem(0, Row).Value = cjs(varBasic(i1))

                    'start filling tableau with row values
                    For zzz = 1 To var - 1
                        zt = dlp(i1, zzz)
                        Problem(zzz + brc3, Row).Value = hFrmt(zt)
                    Next zzz
                    'bj values
                    zt = dlp(i1, zzz)
                    Problem(brc2, Row).Value = hFrmt(zt)
            End Select
            Exit Sub
        End If
        i1 = (Row + 1)
        ' Rows beyond the grid are ignored.
        If i1 > Problem.RowCount Then Exit Sub
        ' Each row is labelled with its basic variable, the first row with Z.
        Problem(0, Row).Value = ycn(varBasic(i1 - 1))
        If i1 = 1 Then Problem(0, Row).Value = "Z"
        For zzz = 1 To var
            zt = dlp(i1 - addtoprow, zzz)
            Problem(zzz, Row).Value = hFrmt(zt)
        Next zzz
    End Sub
End Module
