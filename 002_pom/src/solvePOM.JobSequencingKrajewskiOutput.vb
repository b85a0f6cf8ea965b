' Solves a job-sequencing problem and shows the result in the output grid and a sequence label.
' The procedure first resizes the module-wide arrays and sets the shared column indices, then
' calls krmSolveProblem. After solving, the display reads per-job values from a() rows 1 to nrows,
' totals from row nrows+1, and the job order from bjob. When a method is chosen and the problem
' does not have two columns, methods 1 to 5 are each solved in turn, and the chosen method is
' solved last. The grid ends with a TOTAL row and, except for two-column problems, an AVERAGE row.
Partial Module solvePOM
    
    Private Sub jobSolveKRM()
        Dim i, jb, j, k, NumCol, NumRow As Integer
        Dim jobTotal, ssm1 As Object
        Dim MyCol, MyRow, MaxJ(,), MaxRows, MaxCol As Integer
        Dim MyCellWidth, SumColWidth As Double

        ReDim forder(10)
        ReDim showsteps(nrows, 3)

        Dim mm As DataGridView
        mm = output1.Problem
        MaxRows = 100
        MaxCol = 2
        ReDim djob(MaxRows, MaxCol)
        ReDim bjob(MaxRows)

        ReDim f(1, 1)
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
        ' These are the column indices into a() that the solver and the grid below share. jFin and
        ' jStop are aliases: jFin shares index 9 with jTime, and jStop shares jPickup's index.
        jReceived = 1
        jPtime = 2
        jdue = 3
        jOps = 4
        jShopTime = 5
        jSlackO = 7
        jCR = 6
        jOrd = 8
        jTime = 9
        jFin = jTime
        jFlow = 10
        jLate = 11
        jEarly = 12
        jPickup = 13
        jStop = jPickup


        ' In a two-column problem jStop is cut to 5, value1 is zeroed, and the grid later drops
        ' the AVERAGE row.
        If ncols = 2 Then
            value1 = 0
            jStop = 5
        End If
        jStart = jOrd


        NumRow = nrows + 1
        'method solved for 
        If method > 0 And ncols <> 2 Then
            Dim methodinit As Integer
            methodinit = method
            method = 1
            Do
                jb = 1
                krmSolveProblem()
                method += 1
            Loop While method <= 5
            method = methodinit
        End If
        jb = 1
        ' This solve runs last, so a() and bjob hold the chosen method's results when the grid is
        ' filled.
        krmSolveProblem()

        'Show table
        MyRow = nrows + 2
        ' There is one row per job, then TOTAL, then AVERAGE. Two-column problems drop the AVERAGE
        ' row, so the nrows+2 case is never reached.
        If ncols = 2 Then MyRow = nrows + 1
        ssCreate(mm, MyRow, 13)

        'headers
        MyCellWidth = 0.8

        ssAllowInput(mm, 0)  'formulas only
        ssSetGridSizes(mm, MyCellWidth, 0, 0)

        For MyCol = 6 To 12
        Next

        'worksheets
        ycname(6) = "Critical Ratio"
        ycname(7) = "Slack per operation"
        ycname(8) = "Order"
        ycname(9) = "Completion time"
        ycname(10) = "Flow time"
        ycname(11) = "Past due"
        ycname(12) = "Early"
        ycname(13) = "Error"

        ' Only the column for the chosen method is shown: method 4 shows column 7 (slack per
        ' operation), and method 5 shows column 6 (critical ratio).
        If ncols <> 2 Then
            mm.Columns(6).Visible = False
            mm.Columns(7).Visible = False
            If method = 4 Then
                mm.Columns(7).Visible = True
            End If
            If method = 5 Then
                mm.Columns(6).Visible = True
            End If

        End If

        For MyCol = 1 To 12
            mm.Columns(MyCol).HeaderText = ycname(MyCol)
        Next
        mm.Columns(2).HeaderText = "Proc time at current station"

        For MyRow = 0 To mm.RowCount - 1
            jb = MyRow
            ' Leaving here keeps the rows already written and skips the resizing and the sequence
            ' label.
            If (readytoload = False) Then Exit Sub
            'row headings
            i = MyRow + 1
            ' Grid row index r maps to result row r+1. With nrows = 4, grid row 4 is TOTAL (i = 5)
            ' and grid row 5 is AVERAGE (i = 6).
            Select Case i
                Case Is <= nrows
                    mm.Item(0, jb).Value = yrname(i)
                    mm.Item(1, jb).Value = hFrmt(a(i, jReceived))
                    mm.Item(2, jb).Value = hFrmt(a(i, jPtime))
                    mm.Item(3, jb).Value = hFrmt(a(i, jdue))
                    mm.Item(4, jb).Value = hFrmt(a(i, jOps))
                    mm.Item(5, jb).Value = hFrmt(a(i, jShopTime))
                    mm.Item(6, jb).Value = hFrmt(a(i, jCR))
                    mm.Item(6, jb).Value = hFrmt(a(i, jCR))
                    ' A slack of 999999 is shown as an empty cell instead of the number.
                    If a(i, jSlackO) <> 999999 Then mm.Item(7, jb).Value = hFrmt(a(i, jSlackO)) Else mm.Item(7, jb).Value = ""
                    mm.Item(8, jb).Value = hFrmt(a(i, jOrd))
                    mm.Item(9, jb).Value = hFrmt(a(i, jTime))
                    mm.Item(10, jb).Value = hFrmt(a(i, jFlow))
                    mm.Item(11, jb).Value = hFrmt(a(i, jLate))
                    mm.Item(12, jb).Value = hFrmt(a(i, jEarly))
                Case (nrows + 1) 'total due date/time)
                    mm.Item(0, jb).Value = "TOTAL  "
                    ssRowCellForeColor(mm, jb, jPtime, solClranswer)
                    mm.Item(jPtime, jb).value = hFrmt(a(nrows + 1, jPtime))
                    ssRowCellForeColor(mm, jb, jTime, solClranswer)
                    mm.Item(jTime, jb).value = hFrmt(a(nrows + 1, jTime))
                    ssRowCellForeColor(mm, jb, jFin, solClranswer)
                    ssRowCellForeColor(mm, jb, jFlow, solClranswer)
                    mm.Item(jFlow, jb).value = hFrmt(a(nrows + 1, jFlow))
                    mm.Item(jFin, jb).value = hFrmt(a(nrows + 1, jFin))
                    ssRowCellForeColor(mm, jb, jLate, solClranswer)
                    mm.Item(jLate, jb).value = hFrmt(a(nrows + 1, jLate))
                    ssRowCellForeColor(mm, jb, jEarly, solClranswer)
                    mm.Item(jEarly, jb).value = hFrmt(a(nrows + 1, jEarly))
                Case (nrows + 2)
                    mm.Item(0, jb).Value = "AVERAGE"
                    ssRowCellForeColor(mm, jb, jTime, solClranswer)
                    ' Each average is the total divided by the job count. For example, a total
                    ' flow time of 40 over 4 jobs gives 10.
                    mm.Item(jTime, jb).value = hFrmt(a(nrows + 1, jTime) / nrows)
                    ssRowCellForeColor(mm, jb, jFin, solClranswer)
                    mm.Item(jFin, jb).value = hFrmt(a(nrows + 1, jFin) / nrows)
                    ssRowCellForeColor(mm, jb, jLate, solClranswer)
                    mm.Item(jLate, jb).value = hFrmt(a(nrows + 1, jLate) / nrows)
                    ssRowCellForeColor(mm, jb, jEarly, solClranswer)
                    ' These two values are formatted first, converted back to Double and then
                    ' divided, so the cell holds an unformatted quotient.
                    mm.Item(jEarly, jb).value = CDbl(hFrmt(a(nrows + 1, jEarly))) / nrows
                    ssRowCellForeColor(mm, jb, jFlow, solClranswer)
                    mm.Item(jFlow, jb).value = CDbl(hFrmt(a(nrows + 1, jFlow))) / nrows
            End Select
        Next


        mm.Visible = True

        'show table
        ssSetGridSizes(mm, MyCellWidth, 0, 0)
        ' The height allows 60 units per row for the jobs plus two extra rows.
        mm.Height = 60 * (nrows + 2)

        If minmaxtog = 1 Then
            mm.Columns(0).Width = 2 * mm.Columns(0).Width
        End If
        mm.Refresh()

        ssm1 = totalWidthss(mm, 1)
        output1.Height = output1.Height + output1.text1.Height

       
        ' The job names are joined in bjob order. For example, with bjob = 3, 1, 2 and names A, B,
        ' C, the result is "C, A, B".
        yseq = ""
        For i = 1 To nrows
            k = bjob(i)
            yseq += yrname(k)
            If i < nrows Then
                yseq += ", "
            End If
        Next
        output1.Label1.Text = "Sequence: " + yseq
        output1.Label1.Top = output1.Problem.Height + 10
        output1.Label1.Visible = True
        ' The sequence is stored per method only for method numbers below 11.
        If method < 11 Then jobSequence(method) = yseq

    End Sub

  
End Module
