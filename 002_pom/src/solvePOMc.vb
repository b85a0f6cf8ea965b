' Fills one row of the output1.Problem grid for an MRP problem, chosen by rownum. The first method
' rows show each item's user-entered demands from krm, row method is left empty, and each later
' block of mrp_RowsPerTable+1 rows shows one item's MRP table from xmrptab. In that table, a
' header row is followed by the record rows and then a closing row. The Static o and oCellF carry
' highlight state from one call to the next, so each table's rows must be loaded in order before
' its closing row.
Imports System.Math

Partial Module solvePOM

    ''' <summary>
    ''' It populates rows of the MRP table passed via the rownum argument.
    ''' </summary>
    ''' <param name="rownum"></param>
    ''' <remarks></remarks>
    Sub mrpProblemRowLoadedKRM(ByVal rownum)
        Dim i, j, k, col, item
        Dim tbl, itemNum
        Dim ss As String

        ' o holds the table last loaded and oCellF records whether any cell in that table was
        ' highlighted. Both keep their values between calls and are reset only when a new table
        ' starts.
        Static o As Integer, oCellF As Boolean

        ' constants
        Dim rowLabel(0 To mrp_RowsPerTable + 1) As String ' used for labeling table rows
        With output1.Problem
            rowLabel(1) = "Gross requirements"
            rowLabel(3) = "Scheduled receipts"
            rowLabel(2) = "Projected on-hand inventory"
            rowLabel(5) = "Planned receipts"
            rowLabel(6) = "Planned order releases"

            ' Demand row r reads krm row r+1, where grid column i+1 takes krm column 6+i. Values
            ' that are zero or negative leave the cell unchanged.
            If rownum <= method - 1 Then

                '-- read user set exogenous demands
                ss = Chr(64 + rownum + 1)
                If krmItemDes(rownum + 1) <> "" Then
                    ss = ss & " - " & krmItemDes(rownum + 1)
                End If

                For i = 1 To ncols - 6
                    If krm(rownum + 1, 6 + i) > 0 Then
                        .Item(i + 1, rownum).value = krm(rownum + 1, 6 + i)
                    End If
                Next i


                ' can't solve mrp table, exit
            ElseIf rownum = method Then
                Exit Sub

            Else
                ' Worked example with method=2 and mrp_RowsPerTable=6: rows 3 to 9 give table 3,
                ' and row 10 starts table 4.
                tbl = method + 1 + (rownum - method - 1) \ (mrp_RowsPerTable + 1)
                If tbl <> o Then
                    o = tbl
                    oCellF = False
                End If

                ' item is the first item whose itable entry equals this table; all later lookups
                ' in a() and lowlevel() use it.
                For k = 1 To nrows
                    If itable(k) = tbl Then
                        item = k
                        Exit For
                    End If
                Next k

                ' k is the row's position inside its block, where 0 is the header. Positions 2 and
                ' 3 are swapped so that the third row shows record 2, projected on-hand.
                k = (rownum - method - 1) Mod (mrp_RowsPerTable + 1)
                If k = 2 Then
                    k = 3
                ElseIf k = 3 Then
                    k = 2
                End If

                If k > 0 Then
                    ' For an item with lowlevel 0, only the gross requirements row is drawn.
                    If lowlevel(item) = 0 And k > 1 Then
                        Exit Sub
                    End If

                    ' Positions 4 and 5 map to records 5 and 6. Position 6 falls through to the
                    ' closing row, which only colours its label, and only when oCellF shows that a
                    ' cell of this table was highlighted.
                    If k = 4 Or k = 5 Then
                        k = k + 1
                    Else
                        If k = 4 Then
                            Exit Sub
                        End If
                        If k = 6 Then
                            If Not oCellF Then GoTo ExitHere
                            ssRowCellForeColor(output1.Problem, rownum, 0, 255)
                            Exit Sub
                        End If
                    End If

                    .Item(0, rownum).Value = rowLabel(k)
                    jStart = 2
                    ' Values are usually taken from period col-1, so grid column 2 shows period 1.
                    ' Projected on-hand in Krajewski mode is the exception and reads period col
                    ' directly. Zero values leave the cell blank.
                    For col = jStart To .ColumnCount - 1
                        If k <> 2 Or Not Krajewski Then
                            If xmrptab(tbl, k, col - 1) <> 0 Then
                                .Item(col, rownum).value = hFrmt(xmrptab(tbl, k, col - 1))
                                ' A scheduled receipt is highlighted when the previous period's
                                ' on-hand already covers gross requirements plus the SS value
                                ' a(item,6).
                                If k = 3 And Krajewski AndAlso xmrptab(tbl, 2, col - 1) >= xmrptab(tbl, 1, col - 1) + a(item, 6) Then
                                    ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                    oCellF = True
                                End If
                                ' A planned receipt is highlighted when it falls inside the lead
                                ' time a(item,2), or when any later period has on-hand above zero.
                                If k = 5 And Krajewski Then
                                    If col - 2 < a(item, 2) Then
                                        ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                        oCellF = True
                                    End If
                                    For i = col + 1 To nPds
                                        If xmrptab(tbl, 2, i) > 0 Then
                                            ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                            oCellF = True
                                            Exit For
                                        End If
                                    Next i
                                End If
                                If k = 6 And Krajewski Then
                                    If xmrptab(tbl, 5, col - 1) > 0 And col - 2 < a(item, 2) Then
                                        ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                        oCellF = True
                                    End If
                                    ' The first release column is always highlighted. With LT = 2,
                                    ' a release in column 3 is also highlighted if any period from
                                    ' 5 onward has on-hand above zero.
                                    If col = jStart Then
                                        ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                        oCellF = True
                                    End If
                                    For j = col + a(item, 2) To nPds
                                        If xmrptab(tbl, 2, j) > 0 Then
                                            ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                            oCellF = True
                                            Exit For
                                        End If
                                    Next j
                                End If
                            End If
                        ElseIf xmrptab(tbl, k, col) <> 0 Or k = 2 Then
                            .Item(col, rownum).value = hFrmt(xmrptab(tbl, k, col))
                            ' In Krajewski mode, on-hand is written even when it is zero, and it
                            ' is highlighted when it falls below the SS value.
                            If k = 2 And xmrptab(tbl, k, col) < a(item, 6) Then
                                ssRowCellForeColor(output1.Problem, rownum, col, 255)
                                oCellF = True
                            End If
                        End If
                    Next col

                    ' For both modes, column 1 of the on-hand row shows period 1 in foreground 0
                    ' when that value is positive.
                    col = 1
                    If k = 2 Then
                        If xmrptab(tbl, k, col) > 0 Then
                            .Item(col, rownum).value = hFrmt(xmrptab(tbl, k, col))
                            ssRowCellForeColor(output1.Problem, rownum, col, 0)
                        End If
                    End If
                Else
                    .Item(0, rownum).Value = yrname(item) & " (" & Str(lowlevel(item)) & ")"
                    ss = yrname(item)
                    ' The description index comes from the first letter of the item name, so "A"
                    ' gives 1.
                    itemNum = Asc(yrname(item)) - 64
                    If krmItemDes(itemNum) <> "" Then
                        ss = yrname(item) & " - " & krmItemDes(itemNum) & ";"
                    End If
                    ' Lot sizing: 0 gives lot for lot, 1 to 6 give a POQ period count, and larger
                    ' values give a fixed order quantity. For example, 4 gives "POQ = 4" and 50
                    ' gives "FOQ = 50".
                    If a(item, 5) = 0 Then
                        .Item(0, rownum).Value = ss & " Lot for lot"
                    ElseIf a(item, 5) <= 6 Then
                        .Item(0, rownum).Value = ss & " POQ = " & Str(a(item, 5))
                    Else
                        .Item(0, rownum).Value = ss & " FOQ = " & Str(a(item, 5))
                    End If
                    For col = 1 To .ColumnCount - 1
                    Next col
                    .Item(1, rownum).Value = "LT = " & Str(a(item, 2))
                    ' The SS cell is written only when the SS value is positive, so column 2 stays
                    ' blank otherwise.
                    If a(item, 6) > 0 Then
                        .Item(2, rownum).Value = "SS = " & Str(a(item, 6))
                    End If
                End If

            End If

        End With
ExitHere:

    End Sub


End Module
