' Computes material requirements plans from the item matrix a and fills the output grid with one
' block of rows per distinct item name. Rows sharing a name, ignoring case and outer spaces, merge
' into one table at their deepest low level. Tables are numbered in ascending low level, so
' requirements passed down from items at lower levels are in place before an item is netted. Each
' table nets gross requirements against on-hand stock and scheduled receipts, rounds to lot sizes
' and minimums, offsets by lead time and passes planned orders to component rows. The xmrptab
' results then fill the grid, and the Render and Eldavex flags change row order, labels and
' highlighting.
Option Strict Off
Option Explicit On
Imports System.Drawing.Color

Partial Module solvePOM
    Sub slvMRPout()
        Dim ssOutput1 As System.Windows.Forms.DataGridView
        Dim i, iPd, iob, iitem, ipd2 As Integer
        Dim iLong() As Integer
        Dim sa2 As String
        Dim reqQuant, stockSS As Single
        Dim s1, s2 As String
        Dim maxterm, j, k, knext, nextPdn, borrowTest As Integer
        Dim stock, slack As Single
        Dim lotqty As Single
        Dim lotmult As Integer
        Dim lotmin As Object
        Dim jPeriod As Object
        Dim howmany, ndx12, hpd, pdn, iR, nxtj As Integer
        Dim voneven As Boolean
        ' Statics keep their values between calls: tempPlnorder holds the table last shown and
        ' plnorderEntered records whether a flagged cell was written for it.
        Static tempPlnorder As Integer
        Static plnorderEntered As Boolean

        ssOutput1 = ABPOMQM5.output1.Problem

        ABPOMQM5.mrp_RowsPerTable = 6 'gross requir.,on hand, sch. rec, net req., pl.ord.rel.

        ' The six item columns, level to minimum quantity, come before the periods (a(i, j + 6)).
        mtrx2data = 6
        ' When Krajewski is set, mrpSolveKRM replaces the computation below and only the table
        ' output runs.
        If Krajewski Then mrpSolveKRM() : GoTo mrpTables
        ABPOMQM5.nPds = ncols - mtrx2data

        ndx12 = nrows
        ' hpd sizes the period dimension of xmrptab with room past nPds, because netting writes
        ' on-hand into period jPeriod + 1.
        hpd = ncols + mtrx2data + 1

        ' lowlevel starts as each row's level from column 1 and is then raised within each name
        ' group.
        ABPOMQM5.lowlevel = New Object(nrows) {}
        For j = 1 To nrows
            ABPOMQM5.lowlevel(j) = a(j, 1)
        Next j

        '*** ADJUST ITEMS IN SAME CATEGORY TO THE HIGHER LEVEL *********
        For i = 1 To nrows - 1
            ' The first row of each name raises every row of that name to the deepest level among
            ' them; levels 1, 3, 2 for one name all become 3.
            s1 = UCase(Trim(yrname(i)))
            iob = lowlevel(i)
            voneven = False

            For k = i + 1 To nrows
                If s1 = UCase(Trim(yrname(k))) Then
                    If lowlevel(k) > iob Then
                        iob = lowlevel(k)
                        voneven = True
                    ElseIf lowlevel(k) < iob Then
                        lowlevel(k) = iob
                    End If
                End If
            Next k
            If voneven Then
                lowlevel(i) = iob

                For k = i + 1 To nrows
                    If s1 = UCase(Trim(yrname(k))) Then
                        lowlevel(k) = iob
                    End If
                Next k

            End If

        Next i
        nitems = nrows
        ' Counts the distinct names, ignoring case and outer spaces, which sets the first dimension of xmrptab.
        For iitem = 2 To nrows
            s1 = UCase(Trim(yrname(iitem)))
            For k = 1 To iitem - 1
                If s1 = UCase(Trim(yrname(k))) Then
                    ' Each row whose name already appeared lowers the count once, so nitems ends
                    ' as the number of distinct names.
                    nitems = nitems - 1

                    Exit For
                End If
            Next k
        Next iitem

        ReDim iLong(nrows)

        ' iLong(k) becomes the rank of row k in ascending low level, and the strict comparison
        ' ranks the earliest row first among equal levels; levels 2, 0, 1 give ranks 3, 1, 2.
        For iitem = 1 To nrows
            maxterm = 99
            For k = 1 To nrows
                If iLong(k) = 0 Then

                    If lowlevel(k) < maxterm Then
                        maxterm = lowlevel(k)
                        iR = k
                    End If

                End If

            Next k

            iLong(iR) = iitem

        Next iitem


        ReDim itable(ndx12)
        howmany = 0

        ' Rows are walked in rank order, and the first unnumbered row of a name gets the next
        ' table number, which every row with that name shares; tables are thus numbered by
        ' ascending low level, and howmany ends as the distinct name count.
        For k = 1 To nrows
            i = 1
            Do While iLong(i) <> k
                i = i + 1
            Loop

            If itable(i) = 0 Then
                howmany = howmany + 1
                itable(i) = howmany

                s1 = UCase(Trim(yrname(i)))

                For j = 1 To nrows
                    s2 = UCase(Trim(yrname(j)))

                    If s1 = s2 Then itable(j) = howmany

                Next j
            End If

        Next k

        ReDim xmrptab(CInt(nitems), CInt(mrp_RowsPerTable), hpd)
        ' Gross requirements start from level-0 rows, whose period columns are demand; on other
        ' rows only negative entries count, added as their magnitude.
        For i = 1 To nrows
            If a(i, 1) = 0 Then
                iitem = itable(i)
                For j = 1 To nPds
                    xmrptab(iitem, 1, j) = xmrptab(iitem, 1, j) + a(i, j + 6)
                Next j
            Else
                iitem = itable(i)
                For j = 1 To nPds
                    If a(i, j + 6) < 0 Then
                        xmrptab(iitem, 1, j) = xmrptab(iitem, 1, j) - a(i, j + 6)
                    End If
                Next j
            End If

        Next i

        ' Beginning inventory for a table comes from the first of its rows with a nonzero column
        ' 4; later rows are ignored once it is set.
        For i = 1 To nrows
            j = itable(i)
            If xmrptab(j, 2, 1) = 0 Then
                xmrptab(j, 2, 1) = xmrptab(j, 2, 1) + a(i, 4) 'beginning inventory
            End If
        Next i

        ' Each table is computed once from the first row carrying its number; GoTo nxt1 leaves the
        ' row loop after that row.
        For iitem = 1 To howmany
            For i = 1 To nrows
                If iitem <> itable(i) Then GoTo nxti

                iob = a(i, 2) 'Time fence

                ' Row 0, column 0 of each table records which matrix row it came from.
                xmrptab(iitem, 0, 0) = i
                For jPeriod = 1 To nPds 'jPeriod tracks the end of period
                    ' k is the release period, jPeriod shifted back by the lead time; releases
                    ' that fall before period 1 all collect in period 0, shown as "Pd 0 and
                    ' before".
                    k = jPeriod - iob
                    If k < 0 Then k = 0
                    borrowTest = a(i, 1)
                    reqQuant = xmrptab(iitem, 1, jPeriod)
                    ' Positive period entries on rows below level 0 are scheduled receipts.
                    If a(i, 1) > 0 And a(i, jPeriod + 6) > 0 Then xmrptab(iitem, 3, jPeriod) = xmrptab(iitem, 3, jPeriod) + a(i, jPeriod + 6)
                    ' If on hand plus receipts covers the gross requirement, the rest carries into
                    ' the next period and the net requirement is zero. Otherwise the shortfall is
                    ' the net requirement and nothing carries; on hand 10, receipts 5 and gross 40
                    ' give net 25 and next on hand 0.
                    If xmrptab(iitem, 2, jPeriod) + xmrptab(iitem, 3, jPeriod) >= reqQuant Then
                        xmrptab(iitem, 2, jPeriod + 1) = xmrptab(iitem, 2, jPeriod) - reqQuant + xmrptab(iitem, 3, jPeriod)
                        xmrptab(iitem, 4, jPeriod) = 0
                    ElseIf xmrptab(iitem, 2, jPeriod) + xmrptab(iitem, 3, jPeriod) < reqQuant Then
                        xmrptab(iitem, 4, jPeriod) = reqQuant - xmrptab(iitem, 2, jPeriod) - xmrptab(iitem, 3, jPeriod)
                        xmrptab(iitem, 2, jPeriod + 1) = 0
                    End If

                    stock = xmrptab(iitem, 4, jPeriod)
                    lotqty = a(i, 5)
                    If lotqty > 1 Then 'lot size rounding
                        ' -Int(-x) is the ceiling, so the net requirement rounds up to whole lots:
                        ' net 25 with lot 20 gives 2 lots, an order of 40, and the surplus 15 is
                        ' added to next period's on hand.
                        lotmult = -Int(-(stock / lotqty))
                        stockSS = lotmult
                        stock = stockSS * lotqty
                        slack = stock - xmrptab(iitem, 4, jPeriod)
                        xmrptab(iitem, 2, jPeriod + 1) = xmrptab(iitem, 2, jPeriod + 1) + slack
                    End If
                    lotmin = a(i, 6)
                    ' A positive order below the column-6 minimum is raised to it, and the excess
                    ' is carried into the next period; a zero requirement places no order.
                    If stock < lotmin And stock > 0 Then
                        stock = lotmin
                        slack = stock - xmrptab(iitem, 4, jPeriod)
                        xmrptab(iitem, 2, jPeriod + 1) = xmrptab(iitem, 2, jPeriod + 1) + slack
                    End If
                    If k >= 0 Then
                        ' Row 6 accumulates planned order releases at the offset period, and row 5
                        ' holds the planned receipt in the due period.
                        xmrptab(iitem, 6, k) = xmrptab(iitem, 6, k) + stock
                        xmrptab(iitem, 5, jPeriod) = stock
                    End If

                    ' Later rows whose original level is exactly one deeper are components: stock
                    ' times their quantity per (column 3) is added to their table's gross
                    ' requirement at the release period. Deeper rows are passed over, and the
                    ' first row at the parent's level or a smaller one sets borrowTest to 99, so
                    ' no later row matches.
                    For knext = i + 1 To nrows
                        nextPdn = a(knext, 1)
                        If nextPdn = borrowTest + 1 Then
                            ipd2 = itable(knext)
                            xmrptab(ipd2, 1, k) = xmrptab(ipd2, 1, k) + stock * a(knext, 3)
                        ElseIf nextPdn < borrowTest + 1 Then
                            borrowTest = 99
                        End If
                    Next knext
                Next jPeriod
                GoTo nxt1
nxti:       Next i
nxt1:   Next iitem

mrpTables:
        iPd = ncols - mtrx2data

        ' Each table takes seven grid rows, a header row followed by the six plan rows.
        mrprows = nitems * (mrp_RowsPerTable + 1)

        ssCreate(ssOutput1, mrprows, iPd + 2)

        ssOutput1.Columns.Item(0).Name = ycname(0) & vbCr & "(low level)"

        ' Grid column j shows period j - 1, so column 1 holds period 0 and is renamed below.
        For j = 1 To iPd + 1

            ssOutput1.Columns.Item(j).Name = ycname(j + mtrx2data - 1)
            ssColumnforeColor(ssOutput1, j, solClranswer)

        Next j

        ssOutput1.Columns.Item(1).Name = "Pd 0 and before"

        ssSetGridSizes(ssOutput1, 0.75F, 0, 0)
        ssAllowInput(ssOutput1, 0)
        ssOutput1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        ssOutput1.Refresh()

        For iR = 0 To ssOutput1.RowCount - 1
            If Eldavex Then mrpProblemRowLoadedKRM(iR)
            Dim romanLabel(CInt(mrp_RowsPerTable + 1)) As String
            If Not Eldavex Then
                romanLabel(1) = "Gross REQ."
                romanLabel(2) = "ON HAND "
                romanLabel(3) = "SchdREC."
                romanLabel(4) = "NET REQ"
                romanLabel(5) = "PlanREC"
                romanLabel(6) = "ORD REL."
                romanLabel(mrp_RowsPerTable + 1) = ""
            ElseIf Eldavex Then
                romanLabel(1) = "Gross requirements"
                romanLabel(3) = "Scheduled receipts"
                romanLabel(2) = "Projected on-hand inventory"
                romanLabel(5) = "Planned receipts"
                romanLabel(6) = "Planned order releases"
            End If

            If Not Eldavex Then
                ' iR \ 7 picks the table and iR Mod 7 the row within it; iR = 9 gives table 2, row
                ' 2 (on hand), and i becomes the table's first matrix row.
                pdn = iR \ (mrp_RowsPerTable + 1) + 1
                For j = 1 To nrows
                    If itable(j) = pdn Then i = j : Exit For
                Next j

                nxtj = iR Mod (mrp_RowsPerTable + 1)
            ElseIf Eldavex Then

                If iR <= method - 1 Then
                    ' Chr(64 + n) gives the letter for item n, "A" for the first, and these
                    ' leading rows list each item's description and positive krm values.
                    sa2 = Chr(64 + iR + 1)
                    If krmItemDes(iR + 1) <> "" Then
                        sa2 = sa2 & " - " & krmItemDes(iR + 1)
                    End If

                    ssOutput1.Item(0, iR).Value = sa2

                    For j = 1 To ncols - 6
                        If krm(iR + 1, 6 + j) > 0 Then
                            ssOutput1.Item(j + 1, iR).Value = krm(iR + 1, 6 + j)
                        End If
                    Next
                    Exit Sub
                ElseIf iR = method Then
                    Exit Sub
                Else
                    ' Tables start after the method item rows and one spacer row, using the same
                    ' seven-row arithmetic; moving to a new table resets plnorderEntered.
                    pdn = method + 1 + (iR - method - 1) \ (mrp_RowsPerTable + 1)
                    If pdn <> tempPlnorder Then tempPlnorder = pdn : plnorderEntered = False
                    For j = 1 To nrows
                        If itable(j) = pdn Then i = j : Exit For
                    Next j

                    nxtj = (iR - method - 1) Mod (mrp_RowsPerTable + 1)
                End If
            End If
            ' In the Render and Eldavex layouts, rows 2 and 3 swap so scheduled receipts show
            ' above on hand.
            If Render Or Eldavex Then
                If nxtj = 2 Then
                    nxtj = 3
                ElseIf nxtj = 3 Then
                    nxtj = 2
                End If
            End If

            If nxtj > 0 Then
                If Eldavex Then
                    If lowlevel(i) = 0 And nxtj > 1 Then
                        Exit Sub

                    ElseIf nxtj = 4 Or nxtj = 5 Then
                        nxtj = nxtj + 1

                    ElseIf nxtj = 4 Then
                        Exit Sub

                    ElseIf nxtj = 6 Then
                        If Not plnorderEntered Then Exit For
                        ssRowCellForeColor(ssOutput1, iR, 0, 255)
                        Exit Sub
                    End If
                End If
                ssOutput1.Item(0, iR).Value = romanLabel(nxtj)

                'blank on high level or initial inventory columns
                ABPOMQM5.jStart = 2
                ' Render starts values at column 1 (period 0); other layouts leave it blank apart
                ' from the on-hand entry written after the loop.
                If Render Then jStart = 1
                For j = ABPOMQM5.jStart To ssOutput1.ColumnCount - 1
                    If nxtj <> 2 Or Not Eldavex Then
                        ' Only nonzero values are written, taken from period j - 1 of the selected
                        ' plan row.
                        If xmrptab(pdn, nxtj, j - 1) <> 0 Then
                            ssOutput1.Item(j, iR).Value = hFrmt(CSng(xmrptab(pdn, nxtj, j - 1))) 'mrp table 1st 3 lines
                            'checking for missing:
                            If nxtj = 3 And Eldavex Then
                                ' A scheduled receipt is flagged when the previous period's on
                                ' hand already covers this period's gross requirement plus the
                                ' column-6 amount.
                                If xmrptab(pdn, 2, j - 2) >= xmrptab(pdn, 1, j - 1) + a(i, 6) Then
                                    ssRowCellForeColor(ssOutput1, iR, j, 255)
                                    plnorderEntered = True
                                End If

                            End If
                            If nxtj = 5 And Eldavex Then
                                ' j - 2 < lead time means the column's period does not exceed the
                                ' lead time; with lead time 2, periods 1 and 2 are flagged.
                                If j - 2 < a(i, 2) Then
                                    ssRowCellForeColor(ssOutput1, iR, j, 255)
                                    plnorderEntered = True
                                End If
                            End If
                            If nxtj = 6 And Eldavex Then
                                ' Releases follow the same lead-time test, applied only when a
                                ' planned receipt exists, and the first shown column is always
                                ' flagged.
                                If xmrptab(pdn, 5, j - 1) > 0 And j - 2 < a(i, 2) Then
                                    ssRowCellForeColor(ssOutput1, iR, j, 255)
                                    plnorderEntered = True
                                End If
                                If j = ABPOMQM5.jStart Then
                                    ssRowCellForeColor(ssOutput1, iR, j, 255)
                                    plnorderEntered = True
                                End If
                            End If
                            If nxtj = 6 And Render And j = 1 Then ssRowCellForeColor(ssOutput1, iR, j, 255)


                        End If

                    Else
                        ' On hand reads period j rather than j - 1, so each column shows stock
                        ' carried out of its period, zeros included; column 3 (period 2) shows
                        ' what enters period 3, flagged if below the column-6 amount.
                        If xmrptab(pdn, nxtj, j) <> 0 Or nxtj = 2 Then
                            ssOutput1.Item(j, iR).Value = hFrmt(CSng(xmrptab(pdn, nxtj, j)))
                            If nxtj = 2 And xmrptab(pdn, nxtj, j) < a(i, 6) Then
                                ssRowCellForeColor(ssOutput1, iR, j, 255)
                                plnorderEntered = True
                            End If
                        End If


                    End If
                Next j

                'high level
                j = 1
                ' Column 1 of the on-hand line then shows beginning inventory when it is positive.
                If nxtj = 2 Then
                    If xmrptab(pdn, nxtj, j) > 0 Then
                        ssOutput1.Item(j, iR).Value = hFrmt(CSng(xmrptab(pdn, nxtj, j)))
                        ssRowCellForeColor(ssOutput1, iR, j, 0)
                    End If
                End If


            Else
                ' Header rows give the item name with its low level in parentheses.
                ssOutput1.Item(0, iR).Value = yrname(i) & " (" & Str(lowlevel(i)) & ")"
                If Eldavex Then
                    s1 = yrname(i)
                    ' Asc minus 64 turns the leading letter into its item number, "A" giving 1,
                    ' for the description lookup.
                    hpd = Asc(yrname(i)) - 64
                    If krmItemDes(hpd) <> "" Then s1 = yrname(i) & " - " & krmItemDes(hpd) & ";"
                    ' The column-5 lot size picks the label: 0 prints lot for lot, values up to 6
                    ' print POQ, and larger ones print FOQ.
                    If a(i, 5) = 0 Then
                        ssOutput1.Item(0, iR).Value = s1 & " Lot for lot"

                    ElseIf a(i, 5) <= 6 Then
                        ssOutput1.Item(0, iR).Value = s1 & " POQ = " & Str(a(i, 5))

                    Else
                        ssOutput1.Item(0, iR).Value = s1 & " FOQ = " & Str(a(i, 5))

                    End If

                End If

                ' Header rows are shaded across every column to separate the tables.
                For j = 0 To ssOutput1.ColumnCount - 1
                    ssRowCellBackColor(ssOutput1, iR, j, LightGray)
                Next j

            End If

        Next iR

    End Sub
End Module
