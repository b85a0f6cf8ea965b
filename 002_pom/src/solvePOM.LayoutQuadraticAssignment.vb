Partial Module solvePOM

    Public Sub slvLayOut() 'Input: A quadratic assignment problem 
        ' OUTPUT:  Subject to the condition that two departments cannot be assigned to the same space, this 
        '  procedure solves QAP.    It assigns each department to a room in a manner that minimizes the 
        '  total adjacency cost.
        ' With method 1, pairs of departments that are not fixed are swapped as long as a swap lowers the cost.
        ' Otherwise the arrangements of room() are enumerated, each one the next sequentially 
        '  larger arrangement, and the arrangement with the lowest cost is kept.
        '  In addition, department i with ifixproc(i) > 0 must 
        '  be located in the room numbered ifixproc(i)
        Dim ncc As Integer, result As Integer, Lcol As Integer
        Dim Lrow As Integer, zero As Integer, ik As Integer, kk As Integer
        Dim jj As Integer, tg As Integer
        Dim tcost As Double
        Dim tcost1 As Single, kntb As Integer, kntl As Integer, kntr1 As Integer, kntro1 As Integer
        Dim csto As Object
        Dim ijk As Integer, km As String
        Dim spfixed As Boolean
        Dim nijk As Integer, kntrfix As Integer
        Dim kntr As Integer, itot As Integer
        Dim tri() As Integer, trL() As Integer


        Dim m As String, t As String, t1 As Integer
        Dim ncost As Integer, ep1 As Integer, tc1 As Single
        Dim kntrrrr As Integer, tt1 As Integer, tt2 As Integer
        Dim ltc1 As Single, utc1 As Single, tc0 As Single
        Dim jcs As Integer, jcs1 As Integer, icr As Integer, iplace As Integer
        Dim ks As Integer, kr As Integer, t9 As Integer, kntrr As Integer
        Dim tc As Single

        Dim kntro As Integer, potptions As Integer
        Dim savecolor As Color
        Dim r1 As Integer, r As Integer, i As Integer
        Dim j As Integer, k As Integer, nr1 As Integer, j1 As Integer
        Dim nf As Integer
        Dim p As DataGridView
        p = output1.Problem
        nijk = DrawDeclIOV5.nrows
        ' The row count is overridden for the whole solve and the value saved in nijk is put back
        ' before each Exit Sub on cancel, so leave that restore in place on any new early exit.
        DrawDeclIOV5.nrows = DrawDeclIOV5.ncols - 1
        iaddon = 2
        tt1 = 5
        Dim f, tc2 As Single, l As Integer
        Dim idjs, idrs As Integer, nfs As Integer
        Dim msg5, mssg As String, options1 As Integer, originalOption1 As Integer
        Dim mythingy As Integer
        Dim qo As Integer, nfact As Single, timer1, dijk As Single, nsure As Boolean
        nfs = 0
        ' Any department whose room(i) is 0 gets the first room j not yet taken in proc(). A
        ' department that is already set counts as fixed and turns on the fixed check during
        ' enumeration.
        For i = 1 To DrawDeclIOV5.nrows
            If room(i) = 0 Then
                For j = 1 To DrawDeclIOV5.nrows
                    If proc(j) = 0 Then
                        room(i) = j
                        proc(j) = i
                        Exit For
                    End If
                Next j
            Else
                spfixed = True
                nfs = nfs + 1
            End If
        Next i
        If DrawDeclIOV5.method = 1 Then
            multiple_solutions = True
            ep1 = 0
143:
            result = 0
            ' Pairwise exchange. The GoTo 143 below restarts this scan after every swap. The cost
            ' strictly drops on each swap, so the loop always ends.
            For ncost = 1 To DrawDeclIOV5.nrows - 1
                If ifixproc(ncost) <= 0 Then
                    For zero = ncost + 1 To DrawDeclIOV5.nrows
                        If ifixproc(zero) <= 0 Then
                            ik = room(ncost)
                            kk = room(zero)
                            tcost = 0
                            csto = 0
                            'NOW TREAT COSTO and COSTO1 AS ONE PROC.
                            tcost = tcost + a(nrows + ik + iaddon, kk) * a(ncost, zero)
                            tcost = tcost + a(nrows + kk + iaddon, ik) * a(zero, ncost)
                            csto = csto + a(nrows + kk + iaddon, ik) * a(ncost, zero)
                            csto = csto + a(nrows + ik + iaddon, kk) * a(zero, ncost)
                            For kntro = 1 To DrawDeclIOV5.nrows
                                ep1 = room(kntro) 'ep1 just the temp var dimmed above
                                ' The two departments being compared are skipped because their
                                ' terms with each other were already added above.
                                If ep1 = ik Or ep1 = kk Then GoTo Skipkntro
                                tcost = tcost + a(nrows + ep1 + iaddon, ik) * a(kntro, ncost)
                                tcost = tcost + a(nrows + ep1 + iaddon, kk) * a(kntro, zero)
                                tcost = tcost + a(nrows + ik + iaddon, ep1) * a(ncost, kntro)
                                tcost = tcost + a(nrows + kk + iaddon, ep1) * a(zero, kntro)

                                csto = csto + a(nrows + kk + iaddon, ep1) * a(kntro, ncost)
                                csto = csto + a(nrows + ik + iaddon, ep1) * a(kntro, zero)
                                csto = csto + a(nrows + ep1 + iaddon, kk) * a(ncost, kntro)
                                csto = csto + a(nrows + ep1 + iaddon, ik) * a(zero, kntro)
Skipkntro:
                            Next kntro
layout2:
                            ''test tcost is since ik &kk are assumed in their places
                            '' csto is the cost with ik and kk swapped.
                            '' IF (=) with no swap-if <); change
                            ' Only a strict drop causes a swap. A tie just flags that alternative
                            ' solutions exist, and result is reset each time the scan restarts.
                            If csto = tcost Then result = 1
                            If csto < tcost Then
                                SWAP(room(ncost), room(zero))
                                GoTo 143
                            End If
                        End If
                    Next zero
                End If
            Next ncost
skipik:
            '' i think ok to go on

        Else

            savecolor = results.rInstructionv5.BackColor
            results.rInstructionv5.BackColor = Color.MistyRose
            Dim call_count As Integer
            ' tc2 starts far above any real cost, so the first arrangement that meets the fixed
            ' rooms becomes the best one.
            tc2 = 1.0E+30
            f = 1

            ' f holds n! only for the progress message, for example 4 rooms give 24.
            For i = 1 To DrawDeclIOV5.nrows
                f = i * f
            Next i
            timer1 = DateAndTime.Timer
            l = DrawDeclIOV5.nrows
            '' this routine first creates a layout that will be pre-set
            ReDim tri(l), trL(l)
            For j = 1 To l
                tri(j) = 0
            Next j
            nr1 = l
            r1 = 0
            Dim kntr2 As Integer
            '' the loop below moves through all possible sol by permuting the values
            '' of room().  After that, 
            '' routine update a layout. 
Loop100:
            mssg = "Finished " + Str(r1) + " enumerations of " + Str(f) + " to be done"
            results.rInstructionv5.Text = mssg
            ' DoEvents lets a click on the cancel button be seen during a long enumeration.
            Application.DoEvents()
            If cancel_was_pushed Then
                DrawDeclIOV5.nrows = nijk
                Exit Sub
            End If

            ' An arrangement that moves a fixed department out of its room is counted but not
            ' costed.
            If spfixed = True Then
                For kntr = 1 To DrawDeclIOV5.nrows
                    If ifixproc(kntr) > 0 Then
                        If room(kntr) <> ifixproc(kntr) Then
                            r1 = r1 + 1
                            tcost1 = 1.0E+30
                            GoTo Skiplayout1
                        End If
                    End If
                Next kntr
            End If
okfixedcstr:
            tcost1 = 0
            For j = 1 To DrawDeclIOV5.nrows
               
                For kntr = 1 To DrawDeclIOV5.nrows
                    jcs = room(j)
                    jcs1 = room(kntr)
                    dijk = a(j, kntr) 'only layout-does nor use the thingy()
                    tc0 = a(nrows + iaddon + jcs, jcs1)
                    tcost1 = tcost1 + dijk * tc0
skiptotcost:
                Next kntr
            Next j
            ' Because the test is strict, the first arrangement found wins among equal costs.
            If tcost1 < tc2 Then
                tc2 = tcost1
                For itot = 1 To DrawDeclIOV5.nrows
                    trL(itot) = room(itot)
                Next itot
            End If
            r1 = r1 + 1
            '' code below generates the next permuatation


Skiplayout1:
            mssg = "Finished " + Str(r1) + " enumerations of " + Str(f) + " to be done"
            set_instruction(mssg, 100)


' This builds the next larger arrangement in order. Take positions nr1..l into the pool tri(), put
' the smallest pooled value above the old room(nr1) at nr1, then fill the rest in ascending order.
' For example, 1,3,2 becomes 2,1,3. Only arrangements at or after the starting room() are visited.
nextperm:
            nr1 = nr1 - 1
            ' When no position can be raised, the last arrangement has been handled.
            If nr1 = 0 Then GoTo permutesearch
            Application.DoEvents()
            If cancel_was_pushed Then
                DrawDeclIOV5.nrows = nijk
                Exit Sub
            End If
            k = room(nr1)
            For i = nr1 To l
                j1 = room(i)
                If j1 = 0 Then Exit For
                tri(j1) = 1
                room(i) = 0
            Next i
            Do
                k = k + 1
                ' No larger value is left in the pool, so the step moves one position to the left.
                If k > l Then GoTo nextperm
            Loop Until tri(k) <> 0
            room(nr1) = k
            tri(k) = 0
            For i = 1 To l
                If tri(i) = 1 Then
                    nr1 = nr1 + 1
                    room(nr1) = i
                    tri(i) = 0
                End If
            Next i
            GoTo Loop100
permutesearch:


rlayout:

enoughkntr:

            results.rInstructionv5.BackColor = savecolor
            ' The best arrangement found during enumeration replaces room().
            For i = 1 To DrawDeclIOV5.nrows
                room(i) = trL(i)
            Next i

        End If
        layout_total = 0
        iaddon = 2

        Dim mthing1 As Integer

hopt:
        ' The total is computed again over all pairs, whichever method was used: the sum of flow
        ' a(i,j) times the distance between room(i) and room(j).
        For i = 1 To DrawDeclIOV5.nrows
            For j = 1 To DrawDeclIOV5.nrows
                ep1 = room(i)
                kntr = room(j)

                dijk = a(i, j)
                tc0 = a(nrows + iaddon + ep1, kntr)
                layout_total = layout_total + dijk * tc0
Skip3:
            Next j
        Next i
        ssCreate(p, nrows + 2, 2)
        ssSetGridSizes(p, 0, 0, 0)
        p.Columns(0).Name = "Department"
        p.Columns(1).Name = "Room"
        If booknumber = 5 Then
            p.Columns(1).Name = "Location"
        End If
        p.Name = "Room assignments"
        If booknumber = 5 Then p.Name = "Location Assignments"

        If result = 1 Then p.Name = p.Name + "   NOTE:Alternative solutions exist"
        nrows = nijk
        readytoload = True
        ' Row 0 holds the total movement and row 1 holds the total times the unit cost value1. Row
        ' k holds department k - 1.
        For kk = 0 To p.RowCount - 1
            k = kk
            If k = 0 Then
                ssRowCellForeColor(p, kk, 0, solClranswer)
                ssRowCellForeColor(p, kk, 1, solClranswer)
                p.Item(0, kk).Value = "Total Movement"
                If Eldavex Then p.Item(0, kk).Value = "Total Weighted Score"
                p.Item(1, kk).Value = hFrmt(layout_total)
            ElseIf k = 1 Then
                ssRowCellForeColor(p, kk, 0, solClranswer)
                ssRowCellForeColor(p, kk, 1, solClranswer)
                p.Item(0, kk).Value = "Total Cost"
                p.Item(1, kk).Value = hFrmt(layout_total * DrawDeclIOV5.value1)
            Else
                If k > DrawDeclIOV5.ncols + 1 Then Exit Sub
                If k > 1 Then
                    ncost = k - 1
                    iplace = room(ncost)
                    p.Item(0, kk).Value = DrawDeclIOV5.yrname(ncost)
                    t = ycname(iplace)

                    p.Item(1, kk).Value = t

                End If

            End If

        Next kk
        Exit Sub
    End Sub

End Module
