Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module solvePOM


    Public Sub slvBalOut()

        'begin outputting results of balancing with yout(i) containing ready work at each time
        Dim itr, k, j, nwrk, i, i2 As Integer
        Dim mtemp As Single
        Dim wt As Object
        Dim mformu As Boolean
        Dim Problem As DataGridView
        Dim r1, longest, nstinex, basealgnum, ccount, prob, nextEvent, ir, nc, ns As Integer
        Dim albsum2, al_maxact, cycfracx, tolrncd, mworkcntr, elapsedwork As Single
        Dim yd As String
        Dim ydd As String
        Dim mflg As Boolean

        Dim albGNprecmod(nrows) As Object
        Dim nlev() As Object
        ReDim nlev(nrows)

        ReDim time_in_station(nrows)
        ReDim yout(nrows)
        r1 = nrows
        'find the longest activity time
        al_maxact = 0
        albsum2 = 0

        For i = 1 To nrows

            albsum2 += a(i, 1)
            If a(i, 1) > al_maxact Then
                al_maxact = a(i, 1)
                longest = i
            End If

        Next

        albsum = albsum2
        ' Example: task times summing to 47 with cycle time 10 give 4.7.
        cycfracx = albsum2 / cyctime

        'find minimum number of stations
        basealgnum = method
        If cycfracx > 32767 Then
            nstinex = -1
        Else
            ' Rounds up to the minimum theoretical station count. For example, 47 / 10 = 4.7
            ' gives 5, while exactly 5.0 stays 5.
            nstinex = Int(cycfracx)
            If nstinex < cycfracx Then nstinex += 1
            minthsta = nstinex

            ' The For loop reuses method as its counter, so the user's choice is saved in
            ' basealgnum first. Each pass balances the whole line with one rule only to record
            ' its station count in albNumStations(method).
            For method = 1 To 5
                tolrncd = 0.0001 'tolerance for comparing task times
                numsta = 0  'zero out the number of stations
                ccount = 0 'zero out the number of tasks assigned
                prob = 0
                For k = 1 To r1
                    albGNprecmod(k) = 0
                Next k
                ''initialize positional weights if using RPW
                If method = 3 Then

                    ' Positional weight of task k is the sum of times of every task j with
                    ' d(j, k) > 0, meaning the tasks that wait on k. Task k's own time is not
                    ' included. With followers of 3 and 4, k weighs 7.
                    For j = 1 To r1
                        For k = 1 To r1
                            If d(j, k) > 0 Then
                                albGNprecmod(k) += a(j, 1)
                            End If
                        Next k
                    Next j
                End If
                itr = 0
                ''''''''''' Begin Main Loop
                Do

                    mtemp = 0
                    numsta += 1

                    ' Each station normally takes at least one task, so more stations than
                    ' tasks means some task never fits. That happens when a task is longer
                    ' than the cycle time, and without this exit the loop would open stations
                    ' forever.
                    If numsta > nrows Then

                        Exit Do
                    End If

                    Do
                        nwrk = 0
                        ' Max rules start at -1 so any feasible time or count of zero or more
                        ' wins. Min rules start at 1048576, so a value at or above that is
                        ' never chosen. The strict comparisons below give ties to the task
                        ' earliest in the ready list.
                        mworkcntr = -1 'min or max time feasible depending on algorithm
                        If method > 3 Then mworkcntr = 1048576

                        i2 = ccount + 1

                        ' The ready list string includes every ready task, even those too long
                        ' for the time left in this station.
                        yd = ""
                        For i = 1 To nReady

                            j = ready(i)

                            wt = a(j, 1)

                            ydd = yrname(j)
                            yd = yd & ydd

                            'yd <- task labels along with info
                            If method = 2 Or method = 5 Then
                                yd = yd & "(" & Trim(Str(nFol(j))) & ")"
                            ElseIf method = 3 Then
                                yd = yd & "(" & Trim(Str(albGNprecmod(j))) & ")"
                            End If

                            '''''''commas to seperate tasks in ready list string
                            If i < nReady Then
                                yd = yd & ","
                            End If

                            mformu = True 'ok to include
                            ' A task fits only if its time is no more than the time left plus
                            ' 0.0001. The tolerance keeps Single rounding from rejecting a
                            ' task that exactly fills the station. For example, cycle 10, used
                            ' 6.7, task 3.3 can compute as slightly over the 3.3 left.
                            If wt > cyctime - mtemp + tolrncd Then mformu = False 'do not include
                            If mformu Then

                                Select Case method

                                    ''longest task time
                                    Case 1
                                        If wt > mworkcntr Then

                                            mworkcntr = wt
                                            nwrk = j
                                            nextEvent = i

                                        End If

                                        ''most followers
                                    Case 2
                                        If nFol(j) > mworkcntr Then
                                            mworkcntr = nFol(j)
                                            nwrk = j
                                            nextEvent = i

                                        End If

                                        ''ranked positional weight
                                    Case 3
                                        If albGNprecmod(j) > mworkcntr Then

                                            mworkcntr = albGNprecmod(j)
                                            nwrk = j
                                            nextEvent = i

                                        End If

                                        ''shortest task time
                                    Case 4
                                        If wt < mworkcntr Then

                                            mworkcntr = wt
                                            nwrk = j
                                            nextEvent = i


                                        End If

                                        ''fewest followers
                                    Case 5
                                        If nFol(j) < mworkcntr Then

                                            mworkcntr = nFol(j)
                                            nwrk = j
                                            nextEvent = i


                                        End If

                                End Select
                            End If

                        Next i


                        ' No ready task fits in the time left, so this jumps to the end of the
                        ' outer loop body and a new station is opened.
                        If nwrk = 0 Then GoTo label0 'if no task in ready queue can be assigned, start a new station


                        'place ready list as string in ordered array
                        yout(itr) = yd
                        ' itr starts at 0, so yout(0) is the ready list before any assignment
                        ' and yout(k) is the list left after the k-th assignment. The grid
                        ' relies on this to show yout(ii) beside the ii-th assigned task.
                        itr += 1
                        yd = ""

                        'record the assignment in a(i, 2 to 5)
                        '2nd col: gives the station number the task is assigned to
                        '3rd col: gives the task assigned
                        '4th col: gives the amount of time of the task
                        '5th col: gives the time remaining in the station
                        ccount += 1
                        wt = a(nwrk, 1)
                        mtemp = mtemp + wt
                        time_in_station(numsta) = mtemp


                        ' Rows of a() columns 2 to 5 are indexed by assignment order (ccount),
                        ' not by task number, while column 1 still holds each task's own time.
                        ' Row 3 is therefore the third task placed, whichever task that was.
                        i = ccount

                        a(i, 2) = numsta
                        a(i, 3) = nwrk
                        a(i, 4) = wt
                        a(i, 5) = cyctime - mtemp

                        nReady -= 1

                        ' Shifts later entries up one place to remove the chosen task at
                        ' position nextEvent. The list order is kept.
                        For i = nextEvent To nReady

                            ready(i) = ready(i + 1)
                        Next i
                        ''''get new ready list and track the number of procedence relationships satisied
                        For j = 1 To r1

                            ' d(j, nwrk) is cleared so the relationship is counted once. A
                            ' task becomes ready when its last predecessor is placed and is
                            ' appended at the end, and that order decides ties.
                            If d(j, nwrk) >= 1 Then
                                d(j, nwrk) = 0
                                nPrec(j) = nPrec(j) - 1

                                If nPrec(j) = 0 Then
                                    nReady += 1
                                    ready(nReady) = j
                                End If

                                'end if d(j,nwrk)>=1
                            End If
                        Next j
                    Loop Until nReady <= 0
                    ' Reached only when the ready list is empty, meaning every task has been
                    ' placed.
                    Exit Do

label0:
                Loop


                ' alb_minslack ends as the smallest idle time among the stations used.
                alb_minslack = 1.0E+30
                For i = 1 To Math.Min(numsta, nrows)
                    elapsedwork = cyctime - time_in_station(i)
                    If elapsedwork < alb_minslack Then alb_minslack = elapsedwork
                    ' A station with exactly zero idle time skips setting multiple_solutions.
                    If elapsedwork = 0 Then GoTo label1
                Next i

                'checks to see if there are multiple solutions

                multiple_solutions = True
label1:             'outputs the number of stations
                albNumStations(method) = numsta


                ' Each pass has zeroed d entries and counted down nPrec and nReady. The next
                ' pass starts from whatever state this call leaves.
                Call networkroutines(0, -1, nrows, mflg)

            Next method 'end of for loop for testing benefit of different algorithms
            ' Restores the user's rule before the final balance.
            method = basealgnum 'restore method to that specified by the user
        End If '''''''''''''''''''''''''''''''''''end of nstine stuff
        method = basealgnum

        ''reinitialize counters to get basic balance
        '''''''''''''''sets the tolerance
        tolrncd = 0.0001 'tolerance for comparing task times
        '''''''''''''counter
        numsta = 0  'zero out the number of stations
        ccount = 0 'zero out the number of tasks assigned
        prob = 0
        For k = 1 To r1
            albGNprecmod(k) = 0
        Next k
        ''initialize positional weights if using RPW
        If method = 3 Then

            For j = 1 To r1

                For k = 1 To r1
                    If d(j, k) > 0 Then
                        albGNprecmod(k) += a(j, 1)
                    End If
                Next k
            Next j
        End If

        ' Same procedure as the trial passes, using the user's rule. This pass leaves a(),
        ' yout and time_in_station for the grid.
        itr = 0
        ''''''''' Begin Main Loop
        Do


            mtemp = 0
            numsta += 1


            ' Stops when more stations than tasks are needed, as in the trial passes.
            If numsta > nrows Then

                Exit Do
            End If


            Do
                nwrk = 0
                mworkcntr = -1 'min or max time feasible depending on algorithm
                ' Max rules start at -1 and min rules start high. Strict comparisons give ties
                ' to the earlier ready task.
                If method > 3 Then mworkcntr = 1048576

                i2 = ccount + 1

                yd = ""
                For i = 1 To nReady

                    j = ready(i)

                    wt = a(j, 1)

                    '''''' tack the name on to the end of the list of ready task list string

                    ydd = yrname(j)
                    yd = yd & ydd
                    '' has more info if using some methods
                    If method = 2 Or method = 5 Then
                        yd = yd & "(" & Trim(Str(nFol(j))) & ")" 'followers
                    ElseIf method = 3 Then
                        yd = yd & "(" & Trim(Str(albGNprecmod(j))) & ")" 'positional weight
                    End If

                    If i < nReady Then
                        yd = yd & ","
                    End If

                    mformu = True 'ok to include
                    ' Same fit test with tolerance as in the trial passes.
                    If wt > cyctime - mtemp + tolrncd Then mformu = False 'do not include
                    If mformu Then
                        Select Case method

                            Case 1
                                If wt > mworkcntr Then

                                    mworkcntr = wt
                                    nwrk = j

                                    nextEvent = i

                                End If
                            Case 2
                                If nFol(j) > mworkcntr Then
                                    mworkcntr = nFol(j)
                                    nwrk = j

                                    nextEvent = i

                                End If


                            Case 3
                                ''' postion rank weight
                                If albGNprecmod(j) > mworkcntr Then

                                    mworkcntr = albGNprecmod(j)
                                    nwrk = j

                                    nextEvent = i

                                End If

                            Case 4
                                If wt < mworkcntr Then

                                    mworkcntr = wt
                                    nwrk = j

                                    nextEvent = i

                                End If

                            Case 5
                                If nFol(j) < mworkcntr Then

                                    mworkcntr = nFol(j)
                                    nwrk = j
                                    nextEvent = i

                                End If
                        End Select
                        'end of if mformu
                    End If

                    'end of for i = 1 to nReady
                Next i


                'skips if no tasks are found
                If nwrk = 0 Then GoTo label01

                yout(itr) = yd
                itr += 1
                yd = ""


                ccount += 1
                wt = a(nwrk, 1)
                mtemp = mtemp + wt
                time_in_station(numsta) = mtemp


                i = ccount

                a(i, 2) = numsta
                a(i, 3) = nwrk
                a(i, 4) = wt
                a(i, 5) = cyctime - mtemp

                nReady -= 1


                For i = nextEvent To nReady
                    ''''resigining each element one spot up
                    ready(i) = ready(i + 1)
                Next i
                ''''get new ready list and track the number of procedence relationships satisied
                For j = 1 To r1
                    ' Clears the relationship once. A task whose predecessors are all placed
                    ' is appended as ready.
                    If d(j, nwrk) >= 1 Then
                        d(j, nwrk) = 0
                        nPrec(j) = nPrec(j) - 1
                        If nPrec(j) = 0 Then
                            nReady += 1
                            ready(nReady) = j
                        End If
                        'end of if d(j,nwrk)>=1
                    End If
                Next j



            Loop Until nReady <= 0

            ''' end of do when all the tasks are assined
            Exit Do

label01:

        Loop
        ''' when outside of the main lop:
        'checks for number of slack time


        multiple_solutions = False
        alb_minslack = 1.0E+30
        For i = 1 To Math.Min(numsta, nrows)
            elapsedwork = cyctime - time_in_station(i)
            If elapsedwork < alb_minslack Then alb_minslack = elapsedwork
            If elapsedwork = 0 Then GoTo label11
        Next i

        'checks to see if there are multiple solutions

        multiple_solutions = True
label11:    'outputs the number of stations
        albNumStations(method) = numsta


        Problem = output1.Problem
        ' Grid rows: row 0 holds the initial ready list, rows 1 to nrows the assignments, and
        ' the rest the summary statistics.
        nc = nrows + 10
        ns = 5

        'nc is now representing numbs of rows, not cols
        If booknumber = 2 Then
            nc += 5
            ns = 6
        End If
        ssCreate(Problem, nc, 6)
        Problem.Columns(0).Name = "Station"

        '3/29/2013 tweak
        Problem.Columns(1).Name = "Task"
        If Krajewski Then
            Problem.Columns(1).Name = "Work element"
        End If


        '3/29/2013

        timewordx = results.ComboTimeUnit.Text

        Problem.Columns(2).Name = "Time (" & timewordx & ")"
        Problem.Columns(3).Name = "Time left (" & timewordx & ")"


        Problem.Columns(4).Name = "Ready tasks"

        If Krajewski Then
            Problem.Columns(4).Name = "Ready work elements"
        End If


        If method = 2 Or method = 5 Then
            Problem.Columns(4).Name = Problem.Columns(4).Name & vbCr & "(# followers)"
        End If
        If method = 3 Then
            Problem.Columns(4).Name = Problem.Columns(4).Name & vbCr & "(positional wt)"
        End If
        '3/28/2013
        If Not Krajewski Then
            Problem.Name = "Balance using " & albtog1(method) & " - cycle time equal to " & Str(cyctime) & " " & timewordx
        Else
            Problem.Name = "Balance using " & albtogKRM(method) & " - cycle time equal to " & Str(cyctime) & " " & timewordx
        End If
        If booknumber = 2 Then
            Problem.Columns(5).Name = "Assgnd stat work time"
        End If
        ssSetGridSizes(Problem, 1.2, 0, 0)
        ssAllowInput(Problem, 0)

        For ir = 0 To Problem.RowCount - 1
            If booknumber = 2 Then
                albProblemRowLoadedHR(Problem, ir)
            Else
                albProblemRowLoaded(Problem, ir)
            End If
        Next ir
        readytoload = True
        Problem.Visible = True
        Problem.Columns(0).Width = 1.25 * Problem.Columns(0).Width
        Problem.Refresh()
    End Sub
    ''' <summary>
    ''' Fills one grid row ii from a(), yout and the summary values. It does nothing until
    ''' readytoload is True.
    ''' </summary>
    Private Sub albProblemRowLoaded(ByVal problem As DataGridView, ByVal ii As Integer)
        Static allocated As Object
        Static colorGroup As Object
        Dim rcolor(2) As Long
        Dim clrVal As Long
        Dim stval As Single

        ' colorGroup is Static and starts as Nothing, which compares equal to 0, so the first
        ' call sets it to 1.
        If colorGroup = 0 Then colorGroup = 1

        rcolor(1) = RGB(128, 255, 255)
        rcolor(2) = RGB(255, 255, 128)

        rcolor(1) = 12632256
        rcolor(2) = RGB(255, 255, 255)
        rcolor(1) = RGB(255, 255, 255)

        If Not readytoload Then Exit Sub

        Select Case ii
            Case 0
                problem(4, ii).Value = yout(ii)

            Case Is <= nrows

                ' The station number appears only on the first row of each station. Row 1
                ' compares against a(0, 2), which this code never writes.
                If a(ii, 2) <> a(ii - 1, 2) Then
                    ''''''''''''''''''''station column
                    problem(0, ii).Value = a(ii, 2)
                    colorGroup = 3 - colorGroup
                    clrVal = rcolor(colorGroup)
                End If

                'task column
                problem(1, ii).Value = yrname(a(ii, 3))


                problem(2, ii).Value = hFrmt(a(ii, 4))

                ssRowCellForeColor(problem, ii, 3, 255&)


                problem(3, ii).Value = hFrmt(a(ii, 5))


                problem(4, ii).Value = yout(ii)


            Case nrows + 1

                'headers for summary statistics
                ssRowCellForeColor(problem, ii, 0, solClranswer2)
                problem(0, ii).Value = "Summary Statistics"

            Case nrows + 2

                'first summary column(0) is name, item title
                'second column(1) is the value
                'thrid column(2) is the units of col1

                problem(0, ii).Value = "Cycle time"
                problem(1, ii).Value = hFrmt(cyctime)

                'cycle time in time terms
                problem(2, ii).Value = timewordx

            Case nrows + 3

                'minimum theoretical number of stations
                problem(0, ii).Value = "Min (theoretical) # of stations"
                stval = minthsta
                problem(1, ii).Value = hFrmt(stval)
            Case nrows + 4

                problem(0, ii).Value = "Actual # of stations"
                stval = numsta
                problem(1, ii).Value = hFrmt(stval)
            Case nrows + 5

                ' Example: 5 stations with cycle 10 give 50 allocated. With 47 needed, idle is
                ' 3, efficiency 94% and balance delay 6%.
                allocated = numsta * cyctime
                'the allocated time measure
                problem(0, ii).Value = "Time allocated (cycle time * # stations)"
                problem(1, ii).Value = hFrmt(allocated)
                problem(2, ii).Value = timewordx & "/cycle"
            Case nrows + 6

                'network related "needed" time measure
                problem(0, ii).Value = "Time needed (sum of task times)"
                problem(1, ii).Value = hFrmt(albsum)
                problem(2, ii).Value = timewordx & "/unit"
            Case nrows + 7

                'idle measure
                allocated = numsta * cyctime
                problem(0, ii).Value = "Idle time (allocated-needed)"
                problem(1, ii).Value = hFrmt(allocated - albsum)
                problem(2, ii).Value = timewordx & "/cycle"
            Case nrows + 8

                allocated = numsta * cyctime
                problem(0, ii).Value = "Efficiency (needed/allocated)"
                problem(1, ii).Value = hFrmt((100 * albsum) / allocated) & "%"

            Case nrows + 9
                allocated = numsta * cyctime
                problem(0, ii).Value = "Balance Delay (1-efficiency)"
                problem(1, ii).Value = hFrmt(100 - ((100 * albsum) / allocated)) & "%"

        End Select


        ' Summary rows get the value column colored.
        If ii > nrows Then Call ssRowCellForeColor(problem, ii, 1, solClranswer)
    End Sub


End Module
