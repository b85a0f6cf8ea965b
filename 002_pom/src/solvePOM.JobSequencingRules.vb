Partial Module solvePOM

    ''' <summary>
    ''' Orders the jobs by the rule in method, keeping the order in bjob (position to job row) and
    ''' each job's position in column jOrd, then fills finish, lateness and summary figures.
    ''' </summary>
    Private Sub SolveJobHR()
        Dim i, j, k, m, p, q, d, r, nn, mach, index, row, row1, col, iTime, value2 As Integer
        Dim minValue, prevTime, value, value3, startTime, fiTime As Single
        Dim rowHR As Boolean
        Dim sumCol As Object

        ' initialize all rows
        For row = 1 To nrows
            ' Every rule starts from the input order, so ties keep rows in the order they were
            ' entered.
            a(row, 0) = row
            a(row, jOrd) = row
            bjob(row) = row
        Next

        minmaxtog = 1

        Select Case method

            Case 0, 11, 12
                ' Two-machine sequencing (Johnson's rule)
                jPtime = 1
                minmaxtog = 2 ' minimize processing time

                For row = 1 To nrows
                    For col = 1 To 2
                        djob(row, col) = a(row, col)
                    Next col
                Next row

                i = 1
                j = nrows

                ' Next loop blanks out job that has been scheduled
                k = 0
                Do

                    ' A scheduled job's times are set to 99999, so it is never picked again; times
                    ' at or above 99999 are never picked and end the loop early.
                    minValue = 99999
                    index = 0

                    jobTotTimeM1 = 0
                    jobTotTimeM2 = 0

                    ' FIND NEXT JOB (THE ONE WITH LOWEST PROCESSING TIME).
                    For row = 1 To nrows
                        jobTotTimeM1 += a(row, 1)
                        jobTotTimeM2 += a(row, 2)
                        For col = 1 To 2
                            ' Looking for the minimum value
                            If (djob(row, col) < minValue) Then
                                minValue = djob(row, col)
                                index = row
                                mach = col
                            End If
                        Next col
                    Next row

                    ' No pick left means every job has been placed.
                    If (index <= 0) Then Exit Do

                    k += 1
                    djob(index, 1) = 99999 ' nullify after being counted
                    djob(index, 2) = 99999 ' nullify after being counted

                    ' The strict comparison lets the earlier row and machine 1 win ties.
                    If (mach = 1) Then ' Shortest processing time is on first machine
                        showsteps(k, 1) = index ' Detailed worksheet
                        showsteps(k, 2) = i ' index of when the work is scheduled
                        ' Machine-1 picks fill from the front and machine-2 picks fill from the
                        ' back, so after nrows picks i and j have met.
                        bjob(i) = index ' Pointer
                        a(index, jOrd) = i 'Sequence of when work is scheduled
                        i += 1 ' Move forward to the next item
                    End If

                    If (mach = 2) Then ' Shortest processing time is on second machine
                        showsteps(k, 1) = index ' Detailed worksheet
                        showsteps(k, 2) = j ' sequence of when the work is scheduled
                        bjob(j) = index ' Pointer
                        a(index, jOrd) = j 'Sequence of when work is scheduled
                        j -= 1 ' Move backward to the previous item
                    End If

                Loop

                Dim fTime As Single = 0

                ' Method 12 fills the worksheet but then times the jobs in input order.
                If (method = 12) Then
                    For row = 1 To nrows
                        bjob(row) = row
                        a(row, jOrd) = row
                    Next row
                End If

                For row = 1 To nrows
                    index = bjob(row)
                    fTime = fTime + a(index, 1)
                    a(index, 4) = fTime
                Next row

                fTime = 0

                ' Machine 2 starts a job only when it is free and machine 1 has finished that job.
                ' Example: M1 times 3,2 and M2 times 4,1 give M1 finishes 3,5 and M2 finishes 7,8.
                For row = 1 To nrows

                    index = bjob(row)

                    prevTime = fTime
                    If (a(index, 4) > prevTime) Then prevTime = a(index, 4)
                    fTime = prevTime + a(index, 2)

                    a(index, 5) = fTime

                Next row

                job_tm = fTime
                makespan = fTime

                ' Skips the single-machine sort and timing.
                GoTo sss3

            Case 8
                ' Critical ratio
                For row = 1 To nrows


                    ' A zero time would divide by zero; 999999 sorts the job last.
                    If (a(row, jPtime) = 0) Then
                        a(row, jSlack) = 999999
                    Else
                        ' Example: due 20, value1 5, time 5 gives ratio 3.
                        a(row, jSlack) = (a(row, jdue) - value1) / (a(row, jPtime)) ' Ratio
                    End If


                Next row

                jStart = jSlack
                d = jSlack

                ycname(jSlack) = " critrat"

                GoTo sss1

            Case 1, 7
                ' Shortest (1) or longest (7) processing time.

                d = jPtime
            Case 2
                d = jReceived
            Case 3

                For row = 1 To nrows
                    a(row, jSlack) = a(row, jdue) - a(row, jPtime)
                Next row
                jStart = jSlack
                d = jSlack
                ycname(jSlack) = "Slack"
            Case 4
                ' Slack per operation
                For row = 1 To nrows
                    a(row, jSlack) = a(row, jdue) - a(row, jPtime)
                Next row
                ' Slack per operation
                For row = 1 To nrows
                    a(row, jSlackO) = a(row, jSlack) / a(row, jOps)
                Next row
                jStart = jSlack
                d = jSlackO

            Case 5
                d = jdue

            Case 6
                ' Moore-Hodgson algorithm
                ' Orders are sorted by due date. Whenever an order is tardy, the longest operation
                '   in the current schedule is thrown away. If all the orders scheduled are on time,
                '   the schedule is complete; otherwise continue with the orders not thrown away.
                d = jdue


                ' nn counts the jobs still checked; removed jobs sit past nn.
                nn = nrows

                ' PUT JOBS IN DUE DATE SEQUENCE.
                For row = 1 To nrows
                    bjob(row) = row
                Next

                For row = 1 To nrows - 1
                    For col = row + 1 To nrows
                        p = bjob(row)
                        q = bjob(col)
                        If (a(q, jdue) < a(p, jdue)) Then
                            SWAP(bjob(row), bjob(col))
                        End If
                    Next col
                Next

LL:             ' CHECK TO SEE IF DUE DATE IS FEASIBLE.
                value = 0
                value2 = 0
                value3 = 0


                For row = 1 To nn

                    p = bjob(row)

                    ' The longest job so far is the one removed; the first of equal lengths wins.
                    value = value + a(p, jPtime)
                    If a(p, jPtime) > value3 Then
                        value2 = p
                        value3 = a(p, jPtime)
                        m = row
                    End If


                    ' Moore's algorithim
                    If value > a(p, jdue) Then

                        ' ANSWER IS NO - REMOVE LONGEST JOB AND TRY AGAIN.

                        For r = m To nrows - 1
                            ' Shifting left and appending keeps earlier removed jobs ahead of
                            ' later ones at the tail.
                            bjob(r) = bjob(r + 1)
                        Next r

                        ' PUT LATE JOB ON THE RIGHT SIDE OF THE LIST.
                        bjob(nrows) = value2

                        nn = nn - 1 ' remove job from list
                        ' Rechecks from the first job with one job fewer.
                        GoTo LL

                    End If
                Next row

                For row = 1 To nrows
                    k = bjob(row)
                    a(k, jOrd) = row
                Next row

                ' Skips the sort so the Moore-Hodgson order stands.
                GoTo sss2


        End Select

sss1:
        rowHR = False

        ' COMPARE NEXT PAIR (ROW1 BEFORE ROW2).
        For row1 = 1 To nrows - 1
            p = bjob(row1)
            q = bjob(row1 + 1)
            Select Case method
                ' Methods 1 to 6 and 8 sort ascending, method 7 descending; only adjacent swaps,
                ' so ties stay stable.
                Case Is < 7, 8
                    If (a(p, d) > a(q, d)) Then
                        SWAP(bjob(row1), bjob(row1 + 1))
                        rowHR = True
                    End If
                Case 7
                    If (a(p, d) < a(q, d)) Then
                        SWAP(bjob(row1), bjob(row1 + 1))
                        rowHR = True
                    End If
            End Select
        Next row1

        If (rowHR = True) Then GoTo sss1

sss2:
        ' GET JOB ORDER.
        value = 0
        startTime = value1
        ' Periods are 1-based, so a start of 0 counts as period 1.
        If (startTime = 0) Then startTime = 1
        For row1 = 1 To nrows
            p = bjob(row1)
            a(p, jOrd) = row1

            value = value + a(p, jPtime)

            ' Example: start 1, times 3 then 2 give finishes 3 and 5.
            a(p, jFin) = startTime + value - 1

            ' Time in system
            If (a(p, jReceived) > 0) Then a(p, jTime) = a(p, jFin) - value1 + 1
            If (a(p, jReceived) > 0) Then a(p, jTime) = a(p, jFin) - a(p, jReceived) + 1

            If (a(p, jReceived) <= 0) Then
                a(p, jTime) = a(p, jFin)
            End If

            ' Delay calculation
            a(p, jLate) = 0
            ' A due date of 0 or less is never late. Example: start 1, total 5, due 3 gives
            ' lateness 2, the finish minus the due date.
            If (a(p, jdue) > 0 And value > a(p, jdue) - startTime + 1) Then
                a(p, jLate) = value + startTime - a(p, jdue)
                If (startTime > 0) Then a(p, jLate) = a(p, jLate) - 1
            End If
        Next row1

sss3:
        ' CALCULATE SUM OF ROWS (I.E. VALUE FOR EACH COLUMN)
        For sumCol = 1 To jStop
            ' Row nrows+1 holds the column totals.
            a(nrows + 1, sumCol) = 0
        Next sumCol

        ' With two columns the summary is skipped and makespan keeps the machine-2 finish.
        If (ncols <> 2) Then

            job_tm = 0

            For row = 1 To nrows
                job_tm = job_tm + a(row, jPtime)
                For sumCol = 1 To jStop
                    a(nrows + 1, sumCol) = a(nrows + 1, sumCol) + a(row, sumCol)
                Next sumCol
            Next row

            jobSummary(method, 1) = a(nrows + 1, jTime) / nrows  ' average time spent in shop
            jobSummary(method, 2) = a(nrows + 1, jPtime) / a(nrows + 1, jTime) ' average utilization (ideal 1.0000)

            If (job_tm > 0) Then jobSummary(method, 3) = a(nrows + 1, jTime) / job_tm ' average queue time??

            ' Calculate after time since start.
            fiTime = a(nrows + 1, jFin) - nrows * (value1 - 1) ' Last job - make immediately available 1/'10/2009

            jobSummary(method, 2) = job_tm / fiTime
            If (job_tm > 0) Then jobSummary(method, 3) = fiTime / job_tm ' less the amount of wip (number inventory items equal to size of the inventory).	

            ' CALCULATE NUMBER LATE JOBS
            iTime = 0
            For row = 1 To nrows
                If (a(row, jLate) > 0) Then iTime = iTime + 1
            Next

            jobSummary(method, 4) = iTime
            jobSummary(method, 5) = a(nrows + 1, jLate) / nrows  ' average lateness
            If (value1 = 0) Then
                fiTime = a(nrows + 1, jFin)
            Else
                fiTime = a(nrows + 1, jFin) - nrows * (value1 - 1) ' Last job - make immediately available 1/10/2009
            End If
            ' This and the assignment below set the values that remain in columns 2 and 3.
            If (job_tm > 0) Then jobSummary(method, 2) = fiTime / job_tm ' average queue time??

            If (value1 = 0) Then
                fiTime = a(nrows + 1, jFin)
            Else
                fiTime = a(nrows + 1, jFin) - nrows * (value1 - 1) ' Last job - make all available 1/'10/2009
            End If
            If (fiTime > 0) Then jobSummary(method, 3) = job_tm / fiTime ' average queue time??

            ' For one machine, makespan is the total processing time.
            makespan = job_tm

        End If

        yseq = ""


        For row = 1 To nrows

            p = bjob(row)

            yseq = yseq + yrname(p)
            If row < nrows Then yseq = yseq + ", "
        Next

        output1.Label1.Text = "Sequence: " + yseq
        ' Methods 11 and 12 are shown but not stored.
        If method < 11 Then jobSequence(method) = yseq

    End Sub
End Module
