' Fills the output4 grid with one solved model's results, choosing a row layout by the model code
' in yext$. It only reads module-level results and counts (nrows, ncols, a, yrname$ and per-model
' arrays such as regret, mcmatrix or ziter_display) and writes cell text and colours. Each grid
' row index is turned into a data row, an iteration or section header, a grey separator or a
' summary line. The grid is then resized, and nothing is written while readytoload4 is False.
Partial Module output23456

    ''' <summary>
    ''' Walks every existing grid row once, so the grid must already have its final row and column
    ''' counts before this is called; cells a case does not write keep whatever they held.
    ''' </summary>
    Public Sub loadRowOutput4()

        Dim p As DataGridView = output4.Problem, lp As Object
        Dim iRow As Object, oSS As Object, j%
        ' Guard flag: results are not loaded until readytoload4 has been set.
        If readytoload4 = False Then Exit Sub
        For i% = 0 To p.RowCount - 1
            ' One-based data row used by WAI, FOR, GAM and ASS; it is re-created on each pass, and
            ' TRA, LIN/MIX/INT, MAR and DEC work from the zero-based i instead.
            Dim iR As Integer = i% + 1
            Select Case yext$
                Case "WAI"
                    ' The label is offset by one more, so grid row 0 shows ycname$(2).
                    p(0, i%).Value = ycname$(iR + 1)
                    For j% = 1 To qNumServe
                        ' Columns below qnumstart are skipped and keep their previous contents.
                        If j% >= qnumstart Then p(j%, i%).Value = hFrmt$(qOutput(iR, j%))
                    Next j%
                Case "FOR"
                    If submodel = 1 Then
                        p(0, i%).Value = yrname$(iR)
                        p(1, i%).Value = hFrmt(foreCtrl(iR, 1))
                        For j% = 2 To 8
                            ' When foreCtrl(iR, 2) holds -9876, columns 2 to 8 are left unwritten
                            ' and only the name and column 1 appear.
                            If foreCtrl(iR, 2) <> -9876 Then p(j%, i%).Value = hFrmt(foreCtrl(iR, j%))
                        Next j%
                    ElseIf submodel = 2 Then
                        ' Submodel 2 layout: nrows data rows, then a totals row, a label row and
                        ' an empty row.
                        iRow = iR
                        If iRow <= nrows Then 'regular rows
                            p(0, i%).Value = yrname$(iR)
                            For j% = 1 To ncols + 1
                                ' Columns 1 to ncols+1 take a(iRow, j), so the row's extra column
                                ' is shown beside the ncols inputs.
                                p(j%, i%).Value = hFrmt(a(iRow, j%))
                            Next j%
                            ' The four columns after the data hold the anova values for this row,
                            ' formatted with hFrmtD.
                            p(ncols + 1 + 1, i%).Value = hFrmtD(anova(iRow, ncols + 1 + 1))
                            p(ncols + 1 + 2, i%).Value = hFrmtD(anova(iRow, ncols + 1 + 2))
                            p(ncols + 1 + 3, i%).Value = hFrmtD(anova(iRow, ncols + 1 + 3))
                            p(ncols + 1 + 4, i%).Value = hFrmtD(anova(iRow, ncols + 1 + 4))
                        ElseIf iRow = nrows + 1 Then 'for ss table
                            p(0, i%).Value = "Totals"
                            ' SST, SSE and SSR go under anova columns 1, 3 and 4; column ncols+3
                            ' stays blank in both the totals and label rows.
                            p(ncols + 1 + 1, i%).Value = hFrmtD(anovaSST)
                            p(ncols + 1 + 3, i%).Value = hFrmtD(anovaSSE)
                            p(ncols + 1 + 4, i%).Value = hFrmtD(anovaSSR)
                            For j% = 0 To 4
                                ' Only columns 0 to 4 are coloured, whatever ncols is.
                                ssRowCellForeColor(p, i%, j%, solClranswer)
                            Next j%
                        ElseIf iRow = nrows + 2 Then
                            'labels
                            p(ncols + 1 + 1, i%).Value = "SST"
                            p(ncols + 1 + 3, i%).Value = "SSE"
                            p(ncols + 1 + 4, i%).Value = "SSR"
                            For j% = 0 To 4
                                ssRowCellForeColor(p, i%, j%, solClranswer)
                            Next j%
                        ElseIf iRow = nrows + 3 Then
                        End If
                    End If
                Case "GAM"
                    'game payoff table (list for multiperson games)
                    If iR <= nrows Then
                        '...payoff
                        p(0, i%).Value = yrname$(iR)
                        For j% = 1 To ncols
                            p(j%, i%).Value = hFrmt(a(iR, j%))

                            'check for saddle point and hilite
                            Dim vzer As Object = 0.0001
                            ' A payoff cell is coloured green only when both its row weight in
                            ' xdual and its column weight in xxxx are at least 0.9999.
                            If xdual(iR) >= (1 - vzer) And xxxx(j%) >= (1 - vzer) Then _
                                ssRowCellForeColor(p, i%, j%, RGB(0, 255, 0))


                        Next j%
                        p(ncols + 1, i%).Value = hFrmt(gamerowmin(iR))
                        ' The maximin column repeats the row minimum only on rows whose minimum
                        ' equals zmaximin, so every other row leaves it blank.
                        If zmaximin = gamerowmin(iR) Then p(ncols + 2, i%).Value = hFrmt(gamerowmin(iR))
                    ElseIf iR = nrows + 1 Then
                        'ROW OF Column Maximum
                        ssRowCellForeColor(p, i%, 0, solClranswer)
                        p(0, i%).Value = "Column Maximum"
                        For j% = 1 To ncols
                            ssRowCellForeColor(p, i%, j%, solClranswer)
                            p(j%, i%).Value = hFrmt(gamecolmax(j%))
                        Next j%
                    ElseIf iR = nrows + 2 Then
                        ssRowCellForeColor(p, i%, 0, solClranswer)
                        p(0, i%).Value = "Minimax"
                        For j% = 1 To ncols
                            ssRowCellForeColor(p, i%, j%, solClranswer)
                            ' Only columns whose maximum equals zminimax are filled, marking where
                            ' the minimax is reached.
                            If gamecolmax(j%) = zminimax Then p(j%, i%).Value = hFrmt(gamecolmax(j%))
                        Next j%
                    ElseIf iR = nrows + 3 Then
                        ssRowCellForeColor(p, i%, 0, solClranswer)
                        ' Equal bounds give a single value; with zmaximin 2 and zminimax 5 the
                        ' text becomes "2 <= value <=5".
                        If zmaximin = zminimax Then
                            p(0, i%).Value = "Value=" + hFrmt(zmaximin)
                        Else
                            ssRowCellForeColor(p, i%, 0, solClranswer)
                            p(0, i%).Value = hFrmt(zmaximin) + " <= value <=" + hFrmt(zminimax)
                        End If
                    End If
                Case "TRA"
                    iR = i
                    ' Each iteration takes a block of lpP grid rows, a header plus one row per
                    ' source; a dummy row adds one row to the block and one usable source row.
                    Dim lpP As Object = nrows + 1, lpS As Object = nrows, lpIter As Object, lpTerm As Object
                    If dummyrow <> 0 Then lpP += 1 : lpS = nrows + 1

                    ' Example with nrows 3 and no dummy: lpP is 4, so i = 6 gives iteration 2 and
                    ' term 2; term 3 is not below lpS and that row stays blank.
                    lpIter = (iR \ lpP) + 1
                    lpTerm = iR Mod lpP

                    If lpTerm = 0 Then
                        p(0, i%).Value = "Iteration" + Str$(lpIter)
                    ElseIf lpTerm < lpS Then
                        p(0, i%).Value = yrname$(lpTerm)
                        ' dummyrow is used as a truth value here; the last source row of a block
                        ' is relabelled "Dummy".
                        If lpTerm = lpS - 1 And dummyrow Then p(0, i%).Value = "Dummy"
                        For j% = 1 To nc
                            Dim lpHold As Single
                            lpHold = triter_ship(lpIter, lpTerm, j%)
                            ' Positive shipments are shown plainly; a zero cell shows its marginal
                            ' value times mult in parentheses, in the second answer colour.
                            If lpHold > 0 Then
                                ssRowCellForeColor(p, i%, j%, solClranswer)
                                p(j%, i%).Value = hFrmt$(lpHold)
                            Else
                                ssRowCellForeColor(p, i%, j%, solClranswer2)
                                lpHold = triter_marg(lpIter, lpTerm, j%) * mult
                                p(j%, i%).Value = "(" & hFrmt$(lpHold) & ")"
                            End If
                        Next j%
                    End If

                Case "LIN", "MIX", "INT"
                    iR = i
                    ' Blocks are nrows+3 rows long: pLR is the one-based iteration and pLI the
                    ' offset inside the block.
                    Dim pLR As Object = CInt((iR) \ (nrows + 3)) + 1, pLI As Object = (iR) Mod (nrows + 3)
                    ' Without Taylor or Render the display rows are reordered: with nrows 2 the
                    ' offsets 0,1,2,3,4 become 0,4,1,2,-1, putting display row nrows+2 just under
                    ' the header and leaving the last row blank.
                    If Taylor = False And Render = False Then
                        Select Case pLI
                            Case 0 : pLI = 0
                            Case 1 : pLI = nrows + 2
                            Case nrows + 2 : pLI = -1
                            Case Else : pLI = pLI - 1
                        End Select
                    End If
                    If pLI > 0 Then
                        For j% = 0 To var% + 1
                            p(j%, i%).Value = ziter_display(pLR, pLI, j%)
                        Next j%
                    ElseIf pLI = 0 Then
                        ' An empty label falls back to "Iteration n"; the header's value cells are
                        ' painted black.
                        If lpIteratIONLabel(pLR) = "" Then
                            p(0, i%).Value = "Iteration" + Str(pLR)
                        Else
                            p(0, i%).Value = lpIteratIONLabel(pLR)
                        End If

                        For j% = 1 To var% + 1
                            ssRowCellBackColor(p, i%, j%, Color.Black)
                        Next j%
                    End If
                Case "MAR"
                    iRow = i 'row number
                    ' Markov layout: header, then the nrows by nrows matrix in mcorder order, then
                    ' the B, F and FA sections, each preceded by a grey separator and a header.
                    If iRow = 0 Then
                        p(0, i%).Value = "Markov Matrix (sorted if necessary)"
                        For j% = 1 To p.ColumnCount - 1
                            p(j%, i%).Value = yrname$(mcorder(j%))
                        Next j%
                    ElseIf iRow <= nrows Then
                        p(0, i%).Value = yrname$(mcorder(iRow))
                        For j% = 1 To nrows
                            ' Cells where both row and column are at or beyond transstart are
                            ' coloured with the second answer colour.
                            If iRow >= transstart And j% >= transstart Then ssRowCellForeColor(p, i%, j%, solClranswer2)
                            Dim lp2 As Single = mcmatrix(iRow, j%)
                            p(j%, i%).Value = hFrmt(lp2)
                        Next j%
                    Else
                        ' Each section subtracts its span so -1 is the separator, 0 the header and
                        ' 1..ntrans the rows; with nrows 4 and ntrans 2, grid rows 5, 9 and 13 are
                        ' separators and 6, 10 and 14 headers.
                        iRow = iRow - (nrows + 2)
                        If iRow = -1 Then
                            For j% = 0 To nrows
                                ssRowCellBackColor(p, i%, j%, Color.Gray)
                            Next j%
                        ElseIf iRow = 0 Then
                            p(0, i%).Value = "B matrix"
                            For j% = 1 To ntrans
                                ' B and F columns are labelled with the states from transstart
                                ' onward, matching their row labels.
                                p(j%, i%).Value = yrname$(mcorder(j% + transstart - 1))
                            Next j%
                        ElseIf iRow <= ntrans Then
                            p(0, i%).Value = yrname$(mcorder(iRow + transstart - 1))
                            For j% = 1 To ntrans
                                Dim lp2 As Single = mcb(iRow, j%)
                                p(j%, i%).Value = hFrmt(lp2)
                            Next j%
                        Else
                            iRow = iRow - (ntrans + 2)
                            If iRow = -1 Then
                                For j% = 0 To nrows
                                    ssRowCellBackColor(p, i%, j%, Color.Gray)
                                Next j%
                            ElseIf iRow = 0 Then
                                p(0, i%).Value = "F matrix (I-B)^-1"
                                For j% = 1 To ntrans
                                    p(j%, i%).Value = yrname$(mcorder(j% + transstart - 1))
                                Next j%
                            ElseIf iRow <= ntrans Then
                                p(0, i%).Value = yrname$(mcorder(iRow + transstart - 1))
                                For j% = 1 To ntrans
                                    Dim lp2 As Single = markfinv(iRow, j%)
                                    p(j%, i%).Value = hFrmt(lp2)
                                Next j%
                            Else
                                iRow = iRow - (ntrans + 2)
                                If iRow = -1 Then
                                    For j% = 0 To nrows
                                        ssRowCellBackColor(p, i%, j%, Color.Gray)
                                    Next j%
                                ElseIf iRow = 0 Then
                                    p(0, i%).Value = "FA matrix "
                                    ' FA has nrows - ntrans columns, labelled with the first
                                    ' states in mcorder.
                                    For j% = 1 To nrows - ntrans
                                        p(j%, i%).Value = yrname$(mcorder(j%))
                                    Next j%
                                ElseIf iRow <= ntrans Then
                                    p(0, i%).Value = yrname$(mcorder(iRow + transstart - 1))
                                    For j% = 1 To nrows - ntrans
                                        Dim lp2 As Single = markfa(iRow, j%)
                                        p(j%, i%).Value = hFrmt(lp2)
                                    Next j%
                                End If
                            End If
                        End If
                    End If
                Case "DEC"
                    iRow = i
                    'decision
                    If Krajewski Then iRow = iRow + 1
                    ' Every row past the regret rows gets an answer-coloured label.
                    If iRow > nrows Then ssRowCellForeColor(p, i%, 0, solClranswer)
                    p(0, i%).Value = yrname$(iRow)
                    If iRow > 0 And iRow < nrows + 1 Then
                        'output row
                        lp = ncols + 2
                        If Krajewski Then lp = ncols + 1
                        ' Regret rows show ncols+2 columns, or ncols+1 under Krajewski.
                        For j% = 1 To lp
                            output4.Problem(j%, i%).Value = hFrmt(regret(iRow, j%))
                            If iRow = nrows + 2 Then p(ncols + 1, i%).Value = hFrmt(regret(iRow, ncols + 1))
                        Next j%
                    ElseIf iRow = nrows + 1 Then
                        'minimax regret row
                        p(0, i%).Value = "Minimax regret"
                        ' Only the row label and column ncols+1 are written for the minimax regret
                        ' row.
                        p(ncols + 1, i%).Value = hFrmt(regret(nrows + 1, ncols + 1))
                    Else
                        'row is: score...minimum...feasibility...bayes...later checked
                        For j% = 1 To ncols
                            ' Row 0 and rows after nrows+1 copy a(iRow, 1..ncols) unchanged.
                            output4.Problem(j%, i%).Value = hFrmt(a(iRow, j%))
                        Next j%
                    End If
                Case "ASS"
                    If iR < nrows Then
                        p(0, i%).Value = yrname$(iR)
                        ' For each person row, the assigned column is the one with a positive
                        ' xtrans; if several are positive, the last one scanned is shown.
                        For oSS = 1 To ncols - 1
                            If xtrans(iR, oSS) > 0 Then
                                p(1, i%).Value = ycname$(oSS)
                                p(2, i%).Value = hFrmt(a(iR, oSS))
                            End If
                        Next oSS
                    Else
                        ' From row nrows on, the row is written as the cost total.
                        ssRowCellForeColor(p, i%, 0, solClranswer)
                        p(0, i%).Value = "Total"
                        p(2, i%).Value = hFrmt(trans_cost)
                    End If
            End Select
        Next i%
        ' Resizes the grid after all cells are filled, so widths reflect the written text.
        ssSetGridSizes(output4.Problem, 1, 1, 0)
    End Sub

End Module
