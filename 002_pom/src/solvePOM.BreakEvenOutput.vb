' Builds the break-even results grid on output1.Problem from the cost table a. Column 1 of each
' row gives its cost type, and each later column holds one alternative. For submodels other than
' 3, it sums fixed and per-unit variable costs for each alternative into betot and flags dominated
' or parallel pairs in besolution_type. It then computes each pair's crossing volume and cost, and
' writes the inputs, totals, break-even table and a volume analysis that uses value1 as the
' volume. Submodel 3 takes a separate path that treats rows as products and finds one sales-dollar
' break-even from the sales-weighted contribution ratio.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Module solvePOM

    Public Sub slvbreakEvenOut()
        Dim a1 As Object
        Dim b As Object
        Dim sum As Object
        Dim m As Object
        Dim fixDiff As Object
        Dim varDiff As Object
        Dim r As Object
        Dim c As Object
        Dim i As Object
        Dim j As Object
        Dim k As Object
        Dim rowsNeeded As Object
        Dim grid As DataGridView
        Dim total As Double
        Dim salesSum As Single
        Dim contribSum As Single
        Dim pctSum As Single
        Dim be As Object
        Dim netCol As Object
        Dim rowIdx As Integer
        Dim vol As Object
        Dim rowLabel As String
        Dim amount As Object
        Dim b1 As String
        Dim a2 As Object

        ' betot(c, k) totals alternative c (column c+1 of a) for cost type k; the ReDim resets it
        ' on each call so sums do not carry over between runs.
        ReDim betot(ncols, 2)
        If submodel = 3 Then GoTo slvbreakEvenOut_Renamed
        'rows nrows+1 and nrows+2 hold total fixed costs and total variable costs
        yrname(nrows + 1) = "Total fixed costs"
        yrname(nrows + 2) = "Total variable costs per unit"
        yrname(nrows + 3) = "BREAKEVEN POINTS"
        'rows are BE points for all combinations
        beCount = ((ncols - 2) * (ncols - 1)) / 2
        ' Three rows hold the two totals and the heading. Five more hold the volume analysis when
        ' value1 is positive. The net profit row falls at nrows+beCount+9, so it exists only when
        ' the extra submodel-2 row is added.
        rowsNeeded = nrows + beCount + 3
        If value1 > 0 Then
            rowsNeeded = rowsNeeded + 5
        End If
        If submodel = 2 And value1 > 0 Then
            rowsNeeded = rowsNeeded + 1
        End If
        ReDim besolution_type(beCount)
        ReDim bePoint(beCount)
        ReDim beDollars(beCount)
        ReDim beName(beCount)
        'execute summations to put sums in place
        'first,loop through all entered items
        For r = 1 To nrows
            ' The cost type code in column 1 selects the second index, so type 1 rows add into the
            ' fixed totals and type 2 rows into the variable totals.
            k = a(r, 1)
            For c = 2 To ncols
                betot(c - 1, k) = betot(c - 1, k) + a(r, c)
            Next c
        Next r
        'put totals in place
        For c = 2 To ncols
            ' The totals are written back into a because the dominance check and the grid rows
            ' read them from there.
            a(nrows + 1, c) = betot(c - 1, 1)
            a(nrows + 2, c) = betot(c - 1, 2)
        Next c

        'Check for dominance
        beCount = 0
        For i = 1 To ncols - 2
            For j = i + 1 To ncols - 1
                beCount = beCount + 1
                'first has higher fixed costs and not lower variable costs => dominated
                If a(nrows + 1, i + 1) > a(nrows + 1, j + 1) And a(nrows + 2, i + 1) >= a(nrows + 2, j + 1) Then
                    ' A flag of 1 makes the table show NONE for this pair instead of its crossing.
                    besolution_type(beCount) = 1
                End If
                'first has lower fixed costs and not higher variable costs => dominates
                If a(nrows + 1, i + 1) < a(nrows + 1, j + 1) And a(nrows + 2, i + 1) <= a(nrows + 2, j + 1) Then
                    besolution_type(beCount) = 1
                End If
            Next j
        Next i

        'Now find the BE points for all combos; build table
        b = 0
        beCount = 0
        For i = 2 To ncols - 1
            For j = i + 1 To ncols
                beCount = beCount + 1
                'comparing totals for j to totals for i
                fixDiff = betot(i - 1, 1) - betot(j - 1, 1)
                varDiff = betot(i - 1, 2) - betot(j - 1, 2)
                ' Volume where both totals are equal: (Fj - Fi) / (Vi - Vj). For example,
                ' fixed 1000 vs 2000 and variable 5 vs 3 give 1000 / 2 = 500 units. Parallel
                ' cost lines never cross, so the division is skipped for them.
                If varDiff = 0 Then sum = 0 : besolution_type(beCount) = 1 Else sum = (-fixDiff) / varDiff
                ' Crossings above 10000 are rounded to the nearest whole unit, so 12345.6 becomes
                ' 12346; smaller ones keep their fractions.
                If sum > 10000 Then
                    sum = Int(sum + 0.5)
                End If
                m = sum
                If m > b Then
                    b = m
                End If
                ' This is alternative i's total cost at the crossing, which equals j's there; in
                ' the example above 1000 + 5 * 500 gives 3500.
                a1 = betot(i - 1, 1) + betot(i - 1, 2) * sum
                bePoint(beCount) = sum
                beDollars(beCount) = a1
                beName(beCount) = ycname(i) & " vs. " & ycname(j)
            Next j
        Next i

        grid = output1.Problem
        ssCreate(grid, rowsNeeded, ncols + 1)
        ' The flag is set just before filling, and the loop below stops early if it is cleared
        ' while cells are being written.
        readytoload = True
        For c = 1 To ncols
            grid.Columns(c).name = ycname(c)
        Next c
        ssSetGridSizes(grid, 1.1, 0, 1)
        ssAllowInput(grid, 0)

        For rowIdx = 0 To grid.RowCount - 1
            If Not readytoload Then Exit Sub
            ' r is the 1-based row of a and yrname that matches the 0-based grid row.
            r = rowIdx + 1

            Select Case r
                Case Is <= nrows
                    grid(0, rowIdx).Value = yrname(r)
                    grid(1, rowIdx).Value = costtype(a(r, 1))
                    For c = 2 To ncols
                        grid(c, rowIdx).value = hFrmt(a(r, c))
                        ' In submodel 2, three input cells are overwritten with xxxxxx after being
                        ' filled.
                        If submodel = 2 And (r = 1 And c = 3 _
                        Or r = 2 And c = 3 Or r = 3 And c = 2) Then grid(c, rowIdx).value = "xxxxxx"
                    Next c
                Case nrows + 1, nrows + 2
                    ' The total rows are filled only for submodel 1 with more than two input rows;
                    ' otherwise both rows stay blank.
                    If submodel = 1 And nrows > 2 Then
                        ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                        grid(0, rowIdx).Value = yrname(r)
                        For c = 2 To ncols
                            ssRowCellForeColor(grid, rowIdx, c, solClranswer)
                            grid(c, rowIdx).value = hFrmt(a(r, c))
                        Next c
                    End If
                Case nrows + 3
                    ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                    grid(0, rowIdx).Value = yrname(r)
                    ssRowCellForeColor(grid, rowIdx, 1, solClranswer)
                    grid(1, rowIdx).Value = "Units"
                    ssRowCellForeColor(grid, rowIdx, 2, solClranswer)
                    grid(2, rowIdx).Value = "Dollars"
                Case nrows + 4 To nrows + 4 + beCount - 1
                    ' The first break-even row, r = nrows+4, gives be = 1, so rows follow the
                    ' order of beName.
                    be = r - (nrows + 3)
                    ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                    grid(0, rowIdx).Value = beName(be)
                    For c = 1 To 2
                        Select Case besolution_type(be)
                            Case 0
                                ssRowCellForeColor(grid, rowIdx, c, solClranswer)
                                grid(1, rowIdx).Value = hFrmt(bePoint(be))
                                grid(2, rowIdx).Value = hFrmt(beDollars(be))
                            ' Flagged pairs, whether dominated or with equal variable costs, show
                            ' NONE under Units and leave Dollars empty.
                            Case Else
                                ssRowCellForeColor(grid, rowIdx, c, 255)
                                grid(1, rowIdx).Value = "NONE"
                        End Select
                    Next c
                Case nrows + 4 + beCount
                    For c = 0 To ncols
                        ssRowCellBackColor(grid, rowIdx, c, Color.Gray)
                    Next c
                Case nrows + 4 + beCount + 1
                    grid(0, rowIdx).Value = "Volume analysis @"
                    ' The label shows the scroll box value, while the amounts below use value1 as
                    ' the volume.
                    vol = results.scrollTexts1.Value
                    grid(1, rowIdx).Value = hFrmt(vol)
                Case nrows + 4 + beCount + 2
                    ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                    grid(0, rowIdx).Value = "Total Fixed Costs"
                    For c = 2 To ncols
                        ssRowCellForeColor(grid, rowIdx, c, solClranswer)
                        grid(c, rowIdx).value = hFrmt(betot(c - 1, 1))
                    Next c
                Case nrows + 4 + beCount + 3
                    ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                    If submodel = 1 Then
                        grid(0, rowIdx).Value = "Total Variable Costs"
                    Else
                        grid(0, rowIdx).Value = "Total Variable Costs/Revenues"
                    End If
                    For c = 2 To ncols
                        ssRowCellForeColor(grid, rowIdx, c, solClranswer)
                        ' The per-unit variable total times value1: 5 per unit at 400 units gives
                        ' 2000, and with fixed costs of 1000 the Total Costs row shows 3000.
                        amount = betot(c - 1, 2) * value1
                        grid(c, rowIdx).value = hFrmt(amount)
                    Next c
                Case nrows + 4 + beCount + 4
                    ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                    grid(0, rowIdx).Value = "Total Costs"
                    For c = 2 To ncols
                        ssRowCellForeColor(grid, rowIdx, c, solClranswer)
                        amount = betot(c - 1, 2) * value1 + betot(c - 1, 1)
                        grid(c, rowIdx).value = hFrmt(amount)
                    Next c
                Case nrows + 4 + beCount + 5
                    netCol = 1
                    ssRowCellForeColor(grid, rowIdx, 0, solClranswer)
                    rowLabel = "Net profit"
                    ssRowCellForeColor(grid, rowIdx, netCol, solClranswer)
                    c = 2
                    ' Only columns 2 and 3 are compared, as the column 3 total minus the column 2
                    ' total. Totals of 3000 and 3200 give a net profit of 200. If column 3 were
                    ' 2800, the difference of -200 is shown as 200 labelled Net Cost.
                    b1 = betot(c - 1, 2) * value1 + betot(c - 1, 1)
                    c = 3
                    a2 = betot(c - 1, 2) * value1 + betot(c - 1, 1)
                    amount = a2 - b1
                    If a2 < b1 Then
                        ssRowCellForeColor(grid, rowIdx, netCol, 255)
                        amount = -amount
                        rowLabel = "Net Cost"
                    End If
                    grid(1, rowIdx).Value = hFrmt(amount)
                    grid(0, rowIdx).Value = rowLabel
            End Select
        Next rowIdx
        grid.Visible = True
        ssSetGridSizes(grid, 0, 0, 0)
        ssAllowInput(grid, 0)
        grid.Refresh()
        ' Exiting here keeps the normal path from running into the submodel 3 code below.
        Exit Sub

slvbreakEvenOut_Renamed:
        ' this code is for BE 3-column
        ycname(4) = "V/P"
        ycname(5) = "1-(V/P)"
        ycname(6) = "Forec sales $"
        ycname(7) = "% of sales"
        ycname(8) = "Wtd Contribution"
        total = 0
        For r = 1 To nrows
            ' Column 1 is the price, column 2 the variable cost per unit and column 3 the forecast
            ' units, so the price must be nonzero. For example, P 10, V 6 and 100 units give a V/P
            ' of 0.6, a contribution ratio of 0.4 and sales of 1000.
            a(r, 4) = a(r, 2) / a(r, 1)
            a(r, 5) = 1 - a(r, 4)
            a(r, 6) = a(r, 1) * a(r, 3)
            total = total + a(r, 6)
        Next r
        contribSum = 0
        salesSum = 0
        pctSum = 0
        For r = 1 To nrows
            ' Each product's share of total sales weights its contribution ratio. A second product
            ' with P 20, V 10 and 50 units also has sales of 1000, so each share is 0.5 and the
            ' weighted sum is 0.2 + 0.25 = 0.45.
            a(r, 7) = a(r, 6) / total
            a(r, 8) = a(r, 5) * a(r, 7)
            salesSum = salesSum + a(r, 6)
            pctSum = pctSum + a(r, 7)
            contribSum = contribSum + a(r, 8)
        Next r
        ' The totals row holds only the sums of columns 6 to 8; the shares add to 1, apart from
        ' rounding, whenever total is nonzero.
        a(nrows + 1, 6) = salesSum
        a(nrows + 1, 7) = pctSum
        a(nrows + 1, 8) = contribSum
        ssCreate(output1.Problem, nrows + 3, 9)
        For c = 0 To 8
            output1.Problem.Columns(c).headertext = ycname(c)
        Next c
        For r = 1 To nrows + 1
            output1.Problem(0, r - 1).Value = yrname(r)
            For c = 1 To 8
                ' Input rows fill every column, while the totals row fills only columns 6 to 8.
                If r <= nrows Or c >= 6 Then
                    'Do Not fill totals below 6
                    output1.Problem(c, r - 1).value = hFrmt(a(r, c))
                End If
            Next c
        Next r

        'BE sales $ = fixed costs / weighted contribution
        sum = value1 / contribSum
        output1.Problem(0, nrows + 2).Value = "Breakeven point"
        output1.Problem(1, nrows + 2).Value = sum

        ssSetGridSizes(output1.Problem, 0.8, 0, 0)
        ssAllowInput(output1.Problem, 0)
    End Sub


End Module
