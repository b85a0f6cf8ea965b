' Writes solver results into two result grids, row by row, with a different layout for each mode
' held in yext. Each routine exits at once unless its readiness flag is set. Otherwise it walks
' every row the grid already has, fills cells from shared module-level arrays and counters (nrows,
' ncols, yrname, ycname and others), and then calls ssSetGridSizes. The grids must be sized before
' these run, because the row count is read from the grid and never changed here. For LIN, one grid
' holds the original problem and then its dual, and the row index alone decides which block a row
' belongs to.
Partial Module output23456

    Sub loadRowOutput5()
        Dim varstr As String
        Dim newrow, c, icols As Integer
        Dim y As DataGridView
        y = output5.Problem
        If Not readytoload5 Then Exit Sub
        For irows = 0 To y.RowCount - 1
            Dim irow As Integer
            irow = irows
            newrow = irow - 1
            ' The mode string picks the whole row layout, so a value not listed here leaves the
            ' grid unchanged apart from the final resize.
            Select Case yext
                Case "DEC"
                    ' The label is the row position over 100; for grid row 5, newrow is 4 and the
                    ' label is Format(0.05, ".00"), which gives ".05".
                    y(0, irows).Value = Format((newrow + 1) / 100, ".00")
                    For icols = 1 To nrows
                        y(icols, irows).Value = hFrmt(HurwiczTable(newrow + 1, icols))
                    Next
                Case "LIN"
                    ' In LIN the grid row maps straight to the layout row: 0 is the title, 1 the
                    ' objective, 2 to nrows+1 the constraints, and the dual block starts at
                    ' nrows+4.
                    newrow = irow
                    If newrow < 0 Then Exit Sub
                    Select Case irow
                        Case 0
                            varstr = "spray"
                            y(0, irows).Value = "Original Problem"
                            For icols = 0 To y.ColumnCount - 1
                            Next icols
                        Case 1
                            If minmaxtog = 1 Then
                                y(0, irows).Value = "Maximize"
                            Else
                                y(0, irows).Value = "Minimize"
                            End If
                            ' The objective row puts one column name over each variable column;
                            ' the last two columns are left for the sign and the right-hand side.
                            For icols = 1 To ncols - 2
                                y(icols, irows).Value = ycname(icols)
                            Next icols
                        Case 2 To nrows + 1
                            If irow < 0 Then Exit Sub
                            ' addtoprow shifts the grid row back to the constraint's index in
                            ' yrname and a.
                            y(0, irows).Value = yrname(newrow - addtoprow)
                            For icols = 1 To nload
                                y(icols, irows).Value = a(newrow - addtoprow, icols)
                                If results.zeroesTSB.Checked And a(newrow - addtoprow, icols) = 0 Then y(icols, irows).Value = " "
                                If icols = ncols - 1 Then
                                    If newrow > 1 Then
                                        y(icols, irows).Value = signs(a(newrow - addtoprow, icols))
                                    Else
                                        y(icols, irows).Value = ""
                                    End If
                                End If
                                If yext = "LIN" And icols = ncols And newrow = 1 Then y(icols, irows).Value = ""
                                If yext = "LIN" And icols = ncols - 1 And newrow = nrows + 2 Then y(icols, irows).Value = ""
                            Next icols
                        ' These two rows are left empty as a gap between the primal and dual
                        ' blocks.
                        Case nrows + 2, nrows + 3
                        Case nrows + 4
                            varstr = "spray"
                            y(0, irows).Value = "Dual Problem"
                            For icols = 0 To y.ColumnCount - 1
                            Next icols
                        Case nrows + 5
                            ' In the dual, the primal row names become the column headers.
                            For icols = 1 To nrows
                                y(icols, irows).Value = yrname(icols)
                            Next icols
                        Case nrows + 6
                            If minmaxtog = 1 Then
                                y(0, irows).Value = "Minimize"
                            Else
                                y(0, irows).Value = "Maximize"
                            End If
                            For icols = 1 To nrows
                                ' The objective coefficient keeps its sign unless the code in
                                ' column ncols-1 is 3 when minmaxtog is 1, or 1 when minmaxtog is
                                ' 2. In those cases, and for any other minmaxtog, the value is
                                ' negated.
                                If minmaxtog = 1 And Not a(icols, ncols - 1) = 3 Then
                                    y(icols, irows).Value = a(icols, ncols)
                                ElseIf minmaxtog = 2 And Not a(icols, ncols - 1) = 1 Then
                                    y(icols, irows).Value = a(icols, ncols)
                                Else
                                    y(icols, irows).Value = -a(icols, ncols)
                                End If
                            Next icols
                        ' Select Case stops at the first match, so only rows above nrows+6 reach
                        ' this test. With nrows=3 and irow=10, c is 1, so this row is the dual
                        ' constraint for the first primal column.
                        Case Is <= nrows + 6 + (ncols - 2)
                            c = irow - (nrows + 6)
                            y(0, irows).Value = ycname(c)
                            For icols = 1 To nrows
                                ' The same sign rule as the dual objective is used, so each dual
                                ' coefficient matches the orientation of its primal row.
                                If minmaxtog = 1 And Not a(icols, ncols - 1) = 3 Then
                                    y(icols, irows).Value = a(icols, c)
                                ElseIf minmaxtog = 2 And Not a(icols, ncols - 1) = 1 Then
                                    y(icols, irows).Value = a(icols, c)
                                Else
                                    y(icols, irows).Value = -a(icols, c)
                                End If
                            Next icols
                            icols = nrows + 1
                            If minmaxtog = 1 Then
                                y(icols, irows).Value = ">="
                            Else
                                y(icols, irows).Value = "<="
                            End If
                            icols = nrows + 2
                            ' Row 0 of a, at column c, becomes the dual right-hand side.
                            y(icols, irows).Value = a(0, c)
                        Case nrows + 6 + (ncols - 2) + 1
                            For icols = 1 To nrows
                                ' Only constraints whose code is 2 get an unrestricted dual
                                ' variable; other cells in this row are left as they were.
                                If a(icols, ncols - 1) = 2 Then y(icols, irows).Value = "Unrestricted"
                            Next icols
                    End Select
                Case "GAM"
                    Select Case irow
                        Case 0
                            ssRowCellForeColor(y, irows, 0, solClranswer)
                            y(0, irows).Value = "ROW"
                        ' Rows 1 to nrows list row names with their xdual value.
                        Case Is <= nrows
                            y(0, irows).Value = yrname(irow)
                            y(1, irows).Value = hFrmt(xdual(irow))
                        Case Else
                            ' The row is rebased onto the column section; with nrows=2, grid row 3
                            ' becomes the COLUMN header and grid row 4 becomes column 1.
                            irow = irow - nrows - 1
                            Select Case irow
                                Case 0
                                    ssRowCellForeColor(y, irows, 0, solClranswer)
                                    y(0, irows).Value = "COLUMN"
                                Case Is <= ncols
                                    y(0, irows).Value = ycname(irow)
                                    varstr = hFrmt(xxxx(irow))
                                    ' If formatting gives an empty string, 0 is shown instead of a
                                    ' blank cell.
                                    If Len(varstr) = 0 Then varstr = "0"
                                    y(1, irows).Value = varstr
                            End Select
                    End Select
                Case "TRA"
                    ' The grid is zero-based, while xtrans and yrname are read from index 1.
                    irow = irows + 1
                    y(0, irows).Value = yrname(irow)
                    If irow = y.RowCount And dummyrow Then y(0, irows).Value = "Dummy"
                    For icols = 1 To y.ColumnCount - 1
                        ' A non-negative amount is shown as amount/$cost, where cost is the amount
                        ' times the matching entry of a. Negative entries are left blank.
                        If (xtrans(irow, icols) >= 0) And UCase(yext) = "TRA" Then
                            y(icols, irows).Value = hFrmt(xtrans(irow, icols))
                            Dim xyz As Single
                            xyz = xtrans(irow, icols) * a(irow, icols)
                            ' The cost is forced to zero for the last grid column when dummycol is
                            ' set, and for row nrows.
                            If dummycol And icols = y.ColumnCount - 1 Then xyz = 0
                            If irow = nrows Then xyz = 0
                            y(icols, irows).Value += "/$" + hFrmt(xyz)
                        ElseIf xtrans(irow, icols) > 0 And UCase(yext) = "ASS" Then
                            y(icols, irows).Value = hFrmt(a(irow, icols))
                        Else
                            y(icols, irows).Value = ""
                        End If
                    Next icols
                Case "ASS"
                    irow = irows + 1
                    y(0, irows).Value = yrname(irow)
                    For icols = 1 To ncols - 1
                        ' Only the first column with a positive xtrans is shown; Exit For stops
                        ' the search at that match.
                        If xtrans(irow, icols) > 0 Then
                            y(1, irows).Value = ycname(icols)
                            y(2, irows).Value = hFrmt(a(irow, icols))
                            Exit For
                        End If
                    Next icols
            End Select
        Next irows
        ssSetGridSizes(output5.Problem, 1.0, 1.0, 0)
    End Sub

    Sub loadRowOutput6()
        Dim y As DataGridView
        Dim irows, irow As Integer
        y = output6.Problem
        If Not readytoload6 Then Exit Sub
        For irows = 0 To y.RowCount - 1
            irow = irows + 1
            Select Case yext
                Case "TRA"
                    ' When dummyrow is set, the shared yrname entry at nrows is overwritten with
                    ' Dummy before it is used as a label.
                    If dummyrow <> 0 Then yrname(nrows) = "Dummy"
                    irow = irows + 1
                    Dim i, j As Object
                    ' Columns 1 and 2 of each tr_list row hold the row and column indices used to
                    ' look up the names.
                    i = tr_list(irow, 1)
                    j = tr_list(irow, 2)
                    y(0, irows).Value = yrname(i)
                    y(1, irows).Value = ycname(j)
                    ' j is reused as the loop counter, so tr_list columns 3 to 5 fill grid columns
                    ' 2 to 4.
                    For j = 2 To 4
                        y(j, irows).Value = hFrmt(tr_list(irow, j + 1))
                    Next
            End Select
        Next irows
        ssSetGridSizes(output6.Problem, 1.0, 1.0, 0)
    End Sub

End Module
