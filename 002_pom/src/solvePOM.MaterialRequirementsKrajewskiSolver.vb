Partial Module solvePOM
    ''' <summary>
    ''' Builds MRP tables for all items in one pass, working level by level; slvMRPout then writes
    ''' them to the output grid.
    ''' </summary>
    Public Sub mrpSolveKRM()
        ' Modeled after mrpCalc, but does actions for all items at once
        ' vs. previous method of only one item at a time
        Dim strt As String
        Dim k1, k4, minLowLev, lowLev, firstPrd As Integer
        Dim row, col, issueCol, itemLoop, row1, nsets, low As Integer
        Dim newItem As Boolean

        Dim item, ll As Integer

        Dim t, t1, procNum As Integer
        Dim issueAmt, coln, lastCol As Single
        Dim xou, item1, itemnum As Object
        Dim i, j, k As Integer
        Dim kpd, m, p1 As Object
        Dim leadTime, forc, fixQty As Object
        Dim lotsize As Single
        Dim sortRows() As Integer

        Dim lastTable As Integer

        Dim output As DataGridView
        output = output1.Problem

        ' The six item columns, level to minimum quantity, come before the periods.
        p1 = 6
        nPds = ncols - p1
        nsets = nrows
        issueCol = ncols + p1 + 1

        ReDim lowlevel(nrows)

        ' set lowlevel bom value and
        ' compute max so will be sure set correctly
        For row = 1 To nrows
            lowlevel(row) = a(row, 1)
        Next row

        ' Loop thru entire BOM matrix and get lowlevel codes
        For row = 1 To nrows - 1
            itemnum = UCase(Trim(yrname(row)))
            ' Each row takes the largest level of itself and any later row with the same trimmed,
            ' case-insensitive name. The first occurrence then copies that value to all later
            ' ones, so every row of an item ends with one level.
            minLowLev = lowlevel(row)
            newItem = False
            ' Compare successive entries for same item
            ' in successive rows down to find max (least negative) low level code
            For col = row + 1 To nrows
                If itemnum = UCase(Trim(yrname(col))) Then
                    If lowlevel(col) > minLowLev Then
                        minLowLev = lowlevel(col)
                        newItem = True
                    End If
                End If
            Next col
            ' loop from first row jump to next new item or end of yrname
            If newItem Then
                lowlevel(row) = minLowLev
                For col = row + 1 To nrows
                    If itemnum = UCase(Trim(yrname(col))) Then
                        lowlevel(col) = minLowLev
                    End If
                Next col
            End If
        Next row

        nitems = nrows
        ' Counts distinct names, ignoring case and outer spaces. For example, names A, B, A give 3 -
        ' 1 = 2.
        For col = 2 To nrows
            itemnum = UCase(Trim(yrname(col)))
            For row = 1 To col - 1
                If itemnum = UCase(Trim(yrname(row))) Then
                    nitems = nitems - 1
                    Exit For
                End If
            Next
        Next col

        ' the number of items includes fixed quantity items
        ' The number of Processing periods varies as follows:
        ' the itable is first created in order of low-level codes.
        ' It contains pointers to xmrptab which stores
        ' the actual data. 
        ReDim sortRows(nrows)
        ' Selection sort: each pass ranks the unranked row with the lowest level, with ties going
        ' to the smaller name. The starting values 99 and "Z" assume levels below 99 and names
        ' that sort before "Z".
        For k = 1 To nrows
            low = 99
            strt = "Z"
            For i = 1 To nrows
                If sortRows(i) = 0 AndAlso (lowlevel(i) < low Or (lowlevel(i) = low And yrname(i) < strt)) Then
                    low = lowlevel(i)
                    coln = i
                    strt = yrname(i)
                End If
            Next i
            sortRows(coln) = k
        Next k

        ' Organize this array to pointer to xmrptab (itable)
        ' Assign the pointer *after* the low-level code has
        ' been modified to remove higher-level duplicates
        ReDim itable(nsets)
        lastTable = 0
        For k = 1 To nrows
            row = 1
            Do Until sortRows(row) = k
                row = row + 1
            Loop
            ' The first row of a name in rank order gets the next table number, and all rows of
            ' that name share it. This makes table order equal to level order.
            If itable(row) = 0 Then
                lastTable = lastTable + 1
                itable(row) = lastTable

                ' Now equalize itable pointers. In the XMRP program, all
                ' items at the same low-level used the same first period
                ' This become unimportant with DRP and computer processing
                ' (even in KRM book)
                itemnum = UCase(Trim(yrname(row)))
                For row1 = 1 To nrows
                    item1 = UCase(Trim(yrname(row1)))
                    If itemnum = item1 Then
                        itable(row1) = lastTable
                    End If
                Next row1
            End If
        Next k

        ' Indexed by item, row and period. The last index reaches ncols + p1 + 1 so that writes to
        ' period kpd + 1 stay in range.
        ReDim xmrptab(nitems, mrp_RowsPerTable, issueCol)

        ' the mrp problems with up to 4 or so pds of issue start in pd 2
        ' set up levels from data
        For k = 1 To nrows
            ' Only level-0 rows take gross needs from their own period columns. Lower levels get
            ' gross needs only through explosion from their parents.
            If a(k, 1) = 0 Then
                item = itable(k)
                For j = 1 To nPds
                    xmrptab(item, 1, j) = xmrptab(item, 1, j) + a(k, j + p1)
                Next j
            End If
        Next k

        'onHand holds oh and issue pd qty as starting 
        ' inventory; other periods holds just oh
        For k = 1 To nrows
            item = itable(k)
            ' Input column 4 is the starting on-hand. When an item has several rows, the last row
            ' wins.
            xmrptab(item, 2, 1) = a(k, 4)
        Next k

        ' Items run in level order, so all parents have added to a component's row 1 before that
        ' component is netted.
        For itemLoop = 1 To lastTable
            For k = 1 To nrows
                If itemLoop <> itable(k) Then Continue For

                ' The release period is k1 = kpd - i, with a floor of 0. For example, with i = 2,
                ' periods 1 and 2 plan no order and period 3 releases in period 1.
                i = CInt(a(k, 2))   ' look back periods
                ' lot-sizing options
                If a(k, 5) > 0 Then
                    If a(k, 5) > 6 Then
                        lotsize = a(k, 5)
                        forc = 1
                    Else
                        forc = a(k, 5)
                        lotsize = 1
                    End If
                Else
                    forc = 1
                    lotsize = 1
                End If
                forc = 1
                lotsize = 1
                If mrpKRM.option11.Checked Then
                    forc = a(k, 5)
                ElseIf mrpKRM.option12.Checked Then
                    lotsize = a(k, 5)
                End If

                leadTime = a(k, 6)
                xmrptab(itemLoop, 0, 0) = k         ' store row number
                ' dim="num periods" + 1 throughout for firstPrd=2
                For kpd = 1 To nPds
                    k1 = kpd - i
                    If k1 < 0 Then k1 = 0
                    firstPrd = a(k, 1)     ' part's first period part 5/8/98
                    xou = xmrptab(itemLoop, 1, kpd)  ' xou=xout
                    If (a(k, 1) <> 0) Then xmrptab(itemLoop, 3, kpd) = a(k, kpd + p1)

                    ' xou is gross need minus scheduled receipts for this period.
                    xou = xou - xmrptab(itemLoop, 3, kpd)

                    ' KRM process & forecast combination
                    ' 10/98 get this to also process for period columns
                    ' in addition to process for every n.
                    ' This occurs for items with forecast entered
                    If (forc > 1 And (xmrptab(itemLoop, 1, kpd) - xmrptab(itemLoop, 2, kpd) - xmrptab(itemLoop, 3, kpd)) >
                        0 AndAlso xmrptab(itemLoop, 4, kpd - 1) = 0) Then
                        For m = 2 To forc
                            ' Periods past the last have no needs or columns.
                            If kpd + m - 1 > nPds Then Exit For
                            xou = xou + xmrptab(itemLoop, 1, kpd + m - 1)
                            If (a(k, 1) > 0) Then xou = xou - a(k, kpd + p1 + m - 1)
                        Next m
                    End If ' end KRM modification

                    If k1 > 0 Then  ' 7/22/97 from k>0
                        ' calculate need
                        If xmrptab(itemLoop, 2, kpd) >= (xou + leadTime) Then
                            ' Subtract from OH
                            xmrptab(itemLoop, 2, kpd + 1) = xmrptab(itemLoop, 2, kpd) - xmrptab(itemLoop, 1, kpd) +
                                xmrptab(itemLoop, 3, kpd)
                            xmrptab(itemLoop, 4, kpd) = 0

                        ElseIf xmrptab(itemLoop, 2, kpd) < xou + leadTime Then
                            ' Set PAB = 0
                            xmrptab(itemLoop, 4, kpd) = xou + leadTime - xmrptab(itemLoop, 2, kpd)
                            xmrptab(itemLoop, 2, kpd + 1) = xmrptab(itemLoop, 4, kpd) + xmrptab(itemLoop, 2, kpd) +
                                xmrptab(itemLoop, 3, kpd) - xmrptab(itemLoop, 1, kpd)
                        End If

                        t = xmrptab(itemLoop, 4, kpd)

                        ' first calc no. of lotsizes to cover net req
                        ' then adjust processing qty based on lot multiples
                        If lotsize > 1 Then
                            ' -Int(-x) rounds up. For example, t = 23 with lotsize = 10 gives 3
                            ' lots, so t = 30, and the extra 7 is added to next period's on-hand.
                            t1 = -Int(-(t / lotsize))
                            procNum = t1    ' this is no. of lots

                            ' convert back to pieces for proc pd qty
                            t = procNum * lotsize
                            ' issue amount will increase OH by addl amt.
                            issueAmt = t - xmrptab(itemLoop, 4, kpd)
                            xmrptab(itemLoop, 2, kpd + 1) = xmrptab(itemLoop, 2, kpd + 1) + issueAmt
                        End If

                        ' now check for minimum and/or maximum qty.
                        fixQty = a(k, 6)
                        ' KRM changed 9/30/95 to reflect possible full lot
                        ' when item's min lot size > possible max qty
                        If t < fixQty And t > 0 Then ' 6/9/95
                            t = fixQty

                            ' add to issue amount will increase OH by addl amt.
                            issueAmt = t - xmrptab(itemLoop, 4, kpd)
                            xmrptab(itemLoop, 2, kpd + 1) = xmrptab(itemLoop, 2, kpd + 1) + issueAmt
                        End If
                        ' Note: row k1 is that period-row in which PR started
                        ' could be part mat, where PR start in col 5 and parent
                        ' issue to col 4  (endpoints of arrows)
                        If k1 > 0 Then
                            xmrptab(itemLoop, 6, k1) = t
                            xmrptab(itemLoop, 5, kpd) = t
                        End If
                    ElseIf xmrptab(itemLoop, 2, kpd) >= (xou + leadTime) Then
                        ' Subtract from OH
                        xmrptab(itemLoop, 2, kpd + 1) = xmrptab(itemLoop, 2, kpd) - xmrptab(itemLoop, 1, kpd) +
                            xmrptab(itemLoop, 3, kpd)
                        xmrptab(itemLoop, 4, kpd) = 0
                    ElseIf xmrptab(itemLoop, 2, kpd) < xou + leadTime Then
                        ' Set PAB = 0
                        xmrptab(itemLoop, 4, kpd) = 0
                        xmrptab(itemLoop, 2, kpd + 1) = xmrptab(itemLoop, 4, kpd) + xmrptab(itemLoop, 2, kpd) +
                            xmrptab(itemLoop, 3, kpd) - xmrptab(itemLoop, 1, kpd)
                    End If
                    ' end of net requirement part, now explode

                    '  explode down from the row of itemLoop item 'k'
                    ' firstPrd = the current low level
                    k4 = k
                    ' Scans the rows below this item. Each row exactly one level deeper adds t *
                    ' usage (a(k4,3)) to its item's gross need in period k1. For example, 30 * 2
                    ' adds 60. When a row at the same level or higher is reached, firstPrd is set
                    ' to 99, which stops any further matches.
                    Do
                        k4 = k4 + 1
                        If k4 > nrows Then Exit Do

                        lowLev = a(k4, 1)

                        ' now find a usage item that is immed. one level down
                        If lowLev = firstPrd + 1 Then
                            ' get location and reference of usage items
                            ll = itable(k4)

                            xmrptab(ll, 1, k1) = xmrptab(ll, 1, k1) + t * a(k4, 3)
                        ElseIf lowLev < firstPrd + 1 Then
                            firstPrd = 99
                        End If
                    Loop
                Next kpd
                ' Only the first input row of each item is netted.
                Exit For
            Next k
        Next itemLoop
    End Sub

    Private Function NChooseK(ByVal N As Decimal, ByVal K As Decimal) As Decimal
        ' Computes N choose K
        Dim total As Decimal
        Dim i As Integer
        total = 1
        ' Alternating multiply and divide keeps every step whole, because after step i the total
        ' is C(N-K+i, i). For example, with N = 5 and K = 2: 4/1 = 4, then 4*5/2 = 10.
        For i = 1 To K
            total = total * (N - (K - i))
            total = total / i
        Next i
        Return total    ' returns N!/(K! * (N-K)!) as Decimal type
    End Function

    Public Function factorial(ByVal n As Integer) As Integer
        ' Inputs of 1 or less, including negatives, return 1. Results above 12! exceed Integer
        ' range and throw an OverflowException.
        If n <= 1 Then Return 1
        Return factorial(n - 1) * n
    End Function
End Module
