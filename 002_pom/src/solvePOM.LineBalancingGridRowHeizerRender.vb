' Fills the cells of one row of the line-balancing results grid, chosen by the row index ii, from
' solution arrays and totals held in DrawDeclIOV5 and ABPOMQM5. Row 0 sets only column 4, rows 1
' through nrows list each task under its station, row nrows+1 holds totals, and later rows hold
' labelled summary statistics. The module-level ch and bt keep their values between calls, so the
' alternation tracked in ch depends on rows being loaded in ascending order. Nothing is written
' while ABPOMQM5.readytoload is false.
Partial Module solvePOM


    ''' <summary>
    ''' Untyped module-level variables shared by every call: ch holds 1 or 2 and flips at each new
    ''' station, and bt is scratch space for station-time products.
    ''' </summary>
    Dim bt, ch
    Private Sub albProblemRowLoadedHR(problem As DataGridView, ii As Integer)
        Dim ss(2) As Long
        Dim s&
        ' An unset ch compares equal to 0, so the first call starts the alternation at 1.
        If ch = 0 Then ch = 1
        ss(1) = RGB(128, 255, 255)
        ss(2) = RGB(255, 255, 128)
        ss(1) = 12632256
        ss(2) = RGB(255, 255, 255)
        ss(1) = RGB(255, 255, 255)
        If Not ABPOMQM5.readytoload Then Exit Sub

        ' Rows nrows+8 and anything past nrows+14 match no case and are left unchanged.
        Select Case ii
            Case 0
                problem.Item(4, ii).Value = ABPOMQM5.yout(ii)
            Case Is <= DrawDeclIOV5.nrows
                ' The station number in column 0 appears only on a station's first task row, where
                ' it differs from the row above. For stations 1,1,2 it shows on rows 1 and 3.
                If DrawDeclIOV5.a(ii, 2) <> DrawDeclIOV5.a(ii - 1, 2) Then
                    problem.Item(0, ii).Value = DrawDeclIOV5.a(ii, 2)
                    ch = 3 - ch
                    s = ss(ch)
                End If
                problem.Item(1, ii).Value = DrawDeclIOV5.yrname(DrawDeclIOV5.a(ii, 3))  'yrname
                problem.Item(2, ii).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4))  'task
                ' A differing station on the next row marks this as the station's last task. Its
                ' column 3 turns red, and in book 2 column 5 shows cyctime minus that row's
                ' a(ii,5).
                If DrawDeclIOV5.a(ii, 2) <> DrawDeclIOV5.a(ii + 1, 2) Then
                    ABPOMQM5.ssRowCellForeColor(problem, ii, 3, RGB(255, 0, 0))
                    If DrawDeclIOV5.booknumber = 2 Then problem.Item(5, ii).Value = ABPOMQM5.hFrmt(ABPOMQM5.cyctime - DrawDeclIOV5.a(ii, 5))
                End If
                problem.Item(3, ii).Value = ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 5))  'task
                problem.Item(4, ii).Value = ABPOMQM5.yout(ii)
            Case DrawDeclIOV5.nrows + 1
                problem.Item(2, ii).Value = "Total"
                ' Unused time across all stations at the given cycle time. With numsta=4,
                ' cyctime=10 and albsum=30 the total is 40-30=10.
                Dim v As Single = ABPOMQM5.numsta * ABPOMQM5.cyctime - ABPOMQM5.albsum
                problem.Item(3, ii).Value = ABPOMQM5.hFrmt(v)    'ards
                problem.Item(4, ii).Value = "Maximum"
                ' The largest station time is the cycle time less the smallest slack. With
                ' cyctime=10 and alb_minslack=2 this gives 8.
                v = ABPOMQM5.cyctime - ABPOMQM5.alb_minslack
                problem.Item(5, ii).Value = ABPOMQM5.hFrmt(v)    'scheduled ards
                ABPOMQM5.ssRowCellForeColor(problem, ii, 5, ABPOMQM5.solClranswer)
                ABPOMQM5.ssRowCellForeColor(problem, ii, 3, ABPOMQM5.solClranswer)
                ABPOMQM5.ssRowCellForeColor(problem, ii, 2, 0)
            Case DrawDeclIOV5.nrows + 2
                ABPOMQM5.ssRowCellForeColor(problem, ii, 0, ABPOMQM5.solClranswer)
                problem.Item(0, ii).Value = "Summary Statistics"

            Case DrawDeclIOV5.nrows + 3
                problem.Item(0, ii).Value = "Maximum cycle time"
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(ABPOMQM5.cyctime)  'task
                problem.Item(2, ii).Value = ABPOMQM5.timewordx  'word
            Case DrawDeclIOV5.nrows + 4
                problem.Item(0, ii).Value = "Time needed (sum of task times)"
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(ABPOMQM5.albsum)   'task
                problem.Item(2, ii).Value = ABPOMQM5.timewordx & "/unit"  'word
            Case DrawDeclIOV5.nrows + 5
                problem.Item(0, ii).Value = "Min (theoretical) # of stations"
                Dim v As Single = ABPOMQM5.minthsta
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(v)   'task


            Case DrawDeclIOV5.nrows + 6
                problem.Item(0, ii).Value = "Theoretical efficiency (using MAX cycle time)"
                Dim v As Single = ABPOMQM5.minthsta
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(v)   'thmin
                ' Column 1 ends up holding the efficiency at the given cycle time, not minthsta.
                ' For the numbers above, 100*30/40 gives 75%.
                bt = ABPOMQM5.numsta * ABPOMQM5.cyctime
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(100 * ABPOMQM5.albsum / bt) & "%"    'task
                problem.Item(2, ii).Value = "using" & Str(ABPOMQM5.cyctime)  'word
            Case DrawDeclIOV5.nrows + 7
                problem.Item(0, ii).Value = "Actual # of stations"
                Dim v As Single = ABPOMQM5.numsta
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(v)   'task

            Case DrawDeclIOV5.nrows + 9
                problem.Item(0, ii).Value = "Results below based on Act cycle time"
                ABPOMQM5.ssRowCellForeColor(problem, ii, 0, ABPOMQM5.solClranswer)
                ' Zero slack means no station has idle time to trim, so this message replaces the
                ' heading.
                If ABPOMQM5.alb_minslack = 0 Then problem.Item(0, ii).Value = "Cycle time can not be reduced from that given above"
            Case DrawDeclIOV5.nrows + 10
                ' The actual cycle time is the given one minus the minimum slack whenever any
                ' slack exists.
                If ABPOMQM5.alb_minslack > 0 Then
                    problem.Item(0, ii).Value = "Act cycle time = max assigned station time"
                    Dim v As Single = ABPOMQM5.cyctime - ABPOMQM5.alb_minslack   'ACTCyCT 
                    problem.Item(1, ii).Value = ABPOMQM5.hFrmt(v)   'task
                Else
                    problem.Item(0, ii).Value = "Actual cycle time"
                    problem.Item(1, ii).Value = ABPOMQM5.hFrmt(ABPOMQM5.cyctime)  'task
                End If
            Case DrawDeclIOV5.nrows + 11
                bt = ABPOMQM5.numsta * ABPOMQM5.cyctime
                problem.Item(0, ii).Value = "Time allocated (cycle time * # stations)"
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(bt)
                ' The second assignment wins, so column 1 shows stations times actual cycle time:
                ' 4*(10-2)=32.
                bt = ABPOMQM5.numsta * (ABPOMQM5.cyctime - ABPOMQM5.alb_minslack)
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(bt)
                problem.Item(2, ii).Value = ABPOMQM5.timewordx & "/cycle"  'word
            Case DrawDeclIOV5.nrows + 12
                bt = ABPOMQM5.numsta * ABPOMQM5.cyctime
                problem.Item(0, ii).Value = "Idle time (allocated-needed)"
                bt = ABPOMQM5.numsta * (ABPOMQM5.cyctime - ABPOMQM5.alb_minslack)
                ' Idle time is allocated minus needed time at the actual cycle time: 32-30=2.
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(bt - ABPOMQM5.albsum)   'task ACTARDPC/SUMTIME
                problem.Item(2, ii).Value = ABPOMQM5.timewordx & "/cycle"  'word
            Case DrawDeclIOV5.nrows + 13
                bt = ABPOMQM5.numsta * ABPOMQM5.cyctime
                problem.Item(0, ii).Value = "Efficiency (needed/allocated)"
                bt = ABPOMQM5.numsta * (ABPOMQM5.cyctime - ABPOMQM5.alb_minslack)
                ' A zero result for numsta*(cyctime-alb_minslack) would make this division
                ' invalid. With the sample numbers, 100*30/32 gives 93.75%.
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(100 * ABPOMQM5.albsum / bt) & "%"  'word
            Case DrawDeclIOV5.nrows + 14
                bt = ABPOMQM5.numsta * ABPOMQM5.cyctime
                problem.Item(0, ii).Value = "Balance delay (1-efficiency)"
                bt = ABPOMQM5.numsta * (ABPOMQM5.cyctime - ABPOMQM5.alb_minslack)
                ' This is the complement of the efficiency row, so 100-93.75 gives 6.25%.
                problem.Item(1, ii).Value = ABPOMQM5.hFrmt(100 - 100 * ABPOMQM5.albsum / bt) & "%"  'word
        End Select

        ' The summary rows below the total get column 1 in the answer colour. Column 2 also gets
        ' that colour only when slack exists.
        If ii > DrawDeclIOV5.nrows + 1 Then
            ABPOMQM5.ssRowCellForeColor(problem, ii, 1, ABPOMQM5.solClranswer)
            If ABPOMQM5.alb_minslack > 0 Then
                ABPOMQM5.ssRowCellForeColor(problem, ii, 1, ABPOMQM5.solClranswer)
                ABPOMQM5.ssRowCellForeColor(problem, ii, 2, ABPOMQM5.solClranswer)
                If ii = DrawDeclIOV5.nrows + 2 Then
                    ABPOMQM5.ssRowCellForeColor(problem, ii, 2, ABPOMQM5.solClranswer)
                    ABPOMQM5.ssRowCellForeColor(problem, ii, 1, ABPOMQM5.solClranswer)
                End If
            End If
        End If

    End Sub
End Module
