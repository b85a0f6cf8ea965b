' Builds the result grid on the output2 form for the current model. It picks row and column
' counts, headers, widths and column colors from the model code in DrawDeclIOV5.yext, then refines
' them with submodel, method, Eldavex, Render and booknumber. Most cases only shape the grid
' through ssCreate and the other ss helpers. The MRP case "MAT" also fills its tables: it maps
' every grid row to an item and a table position, writes labels and period values from xmrptab,
' and tracks highlights per item through IOV5_item and row0. Every path ends the same way: column
' names are copied into header texts, readytoload2 is set, ssAllowInput is called with 1 and
' loadRowOutput2 runs, so any change to the grid's shape must happen before that tail.
Partial Module output23456
    Sub createresults2()
        Dim row0 As Boolean
        Dim rowShown As Integer, r0 As Integer, wr As Integer, itemIndex As Integer, ncol2 As Integer, factor1 As Integer, deltaRows As Integer
        Dim identation, c, item, ycol_end, f, m, nocol, ncol1, delta
        Dim y As String
        Dim Problem As DataGridView = output2.Problem
        With Problem
            factor1 = DrawDeclIOV5.value1 ' scaling
            ycol_end = 2
            If DrawDeclIOV5.yext = "LIN" Then
                ycol_end = 0
            End If


            ' Only a form in the Normal window state is resized, to 90% of the results form width;
            ' a maximized or minimized output2 keeps its size.
            If output2.WindowState = FormWindowState.Normal Then
                output2.Width = 0.9 * results.Width
            End If

            ' The grid name is cleared first so that no earlier name is left behind; AGG, BAL,
            ' WAI, NET submodel 3, MAR and the FOR title step after the Select give it a new one.
            .Name = ""
            ' Most cases size the grid through ssCreate(grid, rows, columns) and then name columns
            ' by index, so each index named must lie below the column count passed to ssCreate.
            Select Case DrawDeclIOV5.yext

                Case "MAT"
                    ' Input columns from the sixth onward become grid columns 1 to wr + 1, with
                    ' column 0 for labels; with ncols = 14, wr = 8 and the grid gets 10 columns
                    ' fed by input columns 6 to 14.
                    wr = DrawDeclIOV5.ncols - 6

                    ' Each item gets a block of mrp_RowsPerTable table rows plus one header row;
                    ' with 3 items and mrp_RowsPerTable = 6 the grid has 21 rows.
                    mrprows = nitems * (mrp_RowsPerTable + 1)

                    ssCreate(Problem, mrprows, wr + 2)

                    ' vbCr puts "(low level)" on a second header line, matching the "name (level)"
                    ' text written into each item header row below.
                    .Columns(0).Name = DrawDeclIOV5.ycname(0) & vbCr & "(low level)"

                    For c = 1 To wr + 1
                        .Columns(c).Name = DrawDeclIOV5.ycname(c + 6 - 1)
                        ssColumnforeColor(Problem, c, solClranswer)
                    Next

                    ' Column 1 gets a fixed name in place of input column 6's; in the tables it
                    ' holds period 0, which the loop writes only when Render sets jStart to 1.
                    .Columns(1).Name = "Pd 0 and before"
                    ssSetGridSizes(Problem, 0.75, 0, 0)
                    ' ssAllowInput is called with 0 while the tables are written and with 1 at the
                    ' end, just before loadRowOutput2.
                    ssAllowInput(Problem, 0)
                    .ScrollBars = ScrollBars.Both
                    .Refresh()
                    ' Each pass works out which item and which table position the row holds, kept
                    ' in identation where 0 means the item's header row, then writes the label and
                    ' period values; GoTo nextRow leaves a row untouched.
                    For rowShown = 0 To .RowCount - 1
                        'Gross REQ.,ON HAND,SchdREC.,NET REQ,PlanREC,ORD REL. 
                        If Eldavex = True Then
                            ' In Eldavex mode each row is first passed to
                            ' solvePOM.mrpProblemRowLoadedKRM before any label or value is
                            ' written.
                            solvePOM.mrpProblemRowLoadedKRM(rowShown)
                        End If

                        ' Labels are indexed by table position and the array is rebuilt for every
                        ' row; Eldavex uses the longer wording and leaves position 4 unlabeled,
                        ' which it never shows because positions 4 and 5 are shifted to 5 and 6
                        ' below.
                        Dim mrpRowC(mrp_RowsPerTable + 1) As String

                        If Not Eldavex Then
                            mrpRowC(1) = "Gross REQ."
                            mrpRowC(2) = "ON HAND "
                            mrpRowC(3) = "SchdREC."
                            mrpRowC(4) = "NET REQ"
                            mrpRowC(5) = "PlanREC"
                            mrpRowC(6) = "ORD REL."
                            mrpRowC(mrp_RowsPerTable + 1) = ""
                        ElseIf Eldavex Then
                            mrpRowC(1) = "Gross requirements"
                            mrpRowC(3) = "Scheduled receipts"
                            mrpRowC(2) = "Projected on-hand inventory"
                            mrpRowC(5) = "Planned receipts"
                            mrpRowC(6) = "Planned order releases"
                        End If

                        If Not Eldavex Then
                            ' Integer division maps a row to a 1-based item: with 7-row blocks,
                            ' rows 0 to 6 are item 1 and rows 7 to 13 item 2.
                            item = (rowShown \ (mrp_RowsPerTable + 1)) + 1
                            ' r0 becomes the first input row whose itable entry equals the item;
                            ' if none matches, r0 keeps its value from the previous row, or 0
                            ' before any match.
                            For identation = 1 To DrawDeclIOV5.nrows
                                If itable(identation) = item Then r0 = identation : Exit For
                            Next

                            ' Position within the block: 0 is the header row and 1 to
                            ' mrp_RowsPerTable are table lines; with 7-row blocks, row 9 is
                            ' position 2.
                            identation = rowShown Mod (mrp_RowsPerTable + 1)

                            ' Positions 2 to 5 are hidden in this layout, but they are still
                            ' filled below, so their values stay in the grid.
                            If identation = 2 Or identation = 3 Or identation = 4 Or identation = 5 Then
                                .Rows(rowShown).Visible = False
                            End If

                        ElseIf DrawDeclIOV5.Eldavex = True Then
                            ' The Eldavex layout starts with method rows, one per item, lettered
                            ' from the row index (Chr(65) is "A"), with the item description
                            ' appended when one exists; these rows hold krm values and no MRP
                            ' table.
                            If rowShown <= (DrawDeclIOV5.method - 1) Then
                                y = Chr(64 + rowShown + 1)
                                If krmItemDes(rowShown + 1) <> "" Then y = y & " - " & krmItemDes(rowShown + 1)
                                .Item(0, rowShown).Value = y
                                ' Input column 6 + c goes to grid column c + 1, the same mapping
                                ' the headers use; only positive values are written, so zero and
                                ' negative cells stay blank.
                                For c = 1 To DrawDeclIOV5.ncols - 6
                                    If krm(rowShown + 1, 6 + c) > 0 Then
                                        .Item(c + 1, rowShown).Value = krm(rowShown + 1, 6 + c)
                                    End If
                                Next
                                GoTo nextRow
                            ElseIf rowShown = DrawDeclIOV5.method Then
                                ' The row at index method is left blank as a separator between the
                                ' item listing and the first MRP table.
                                GoTo nextRow
                            End If

                            ' In this layout items in the tables are numbered from method + 1:
                            ' with method = 3 and 7-row blocks, row 4 gives item 4 and row 11
                            ' gives item 5.
                            item = (DrawDeclIOV5.method + 1) + (rowShown - DrawDeclIOV5.method - 1) \ (mrp_RowsPerTable + 1)

                            ' IOV5_item carries the current item across rows. row0 records whether
                            ' any cell of that item's table was highlighted, and it is reset only
                            ' when a new table begins.
                            If item <> IOV5_item Then
                                IOV5_item = item
                                row0 = False
                            End If

                            For identation = 1 To DrawDeclIOV5.nrows
                                If itable(identation) = item Then r0 = identation : Exit For
                            Next

                            ' Same position rule as the other layout, but counted from the first
                            ' row after the separator.
                            identation = ((rowShown - DrawDeclIOV5.method - 1) Mod (mrp_RowsPerTable + 1))

                        End If

                        ' Swapping positions 2 and 3 puts scheduled receipts above projected
                        ' on-hand; both the label and the xmrptab lookup use the swapped index, so
                        ' each row still matches its label.
                        If DrawDeclIOV5.Render = True Or DrawDeclIOV5.Eldavex = True Then
                            If identation = 2 Then
                                identation = 3
                            ElseIf identation = 3 Then
                                identation = 2
                            End If
                        End If

                        ' Positions above 0 are table lines; position 0 goes to the header branch.
                        If identation > 0 Then
                            If DrawDeclIOV5.Eldavex = True Then
                                ' For an item whose lowlevel is 0, only the gross requirements row
                                ' is filled, and the other lines of its table stay blank.
                                If lowlevel(r0) = 0 And identation > 1 Then GoTo nextRow    'r0 is specific to the kth item; does not vary with "for -do" loop. 
                                ' Positions 4 and 5 move up by one, so Eldavex shows planned
                                ' receipts and planned order releases there and never the net
                                ' requirements line.
                                If identation = 4 Or identation = 5 Then
                                    identation += 1
                                ElseIf identation = 4 Then
                                    GoTo nextRow
                                ElseIf identation = 6 Then
                                    ' The original position 6 holds no values; its label cell gets
                                    ' color 255 only when row0 shows an earlier highlight in this
                                    ' table, and otherwise the row is skipped.
                                    If (row0 = False) Then GoTo nextRow Else ssRowCellForeColor(Problem, rowShown, 0, 255) : GoTo nextRow
                                End If
                            End If

                            .Item(0, rowShown).Value = mrpRowC(identation)
                            ' Writing starts at column 2 unless Render is set, in which case
                            ' column 1 (period 0) is filled as well.
                            jStart = 2
                            If DrawDeclIOV5.Render = True Then jStart = 1

                            For c = jStart To .ColumnCount - 1   'changed here Jan 10 for "="
                                ' The Eldavex on-hand row takes the other branch. It reads
                                ' period index c instead of c-1 and writes zero values too, so
                                ' that row is offset one index from the other rows of the
                                ' table.
                                If identation <> 2 Or Eldavex = False Then
                                    ' Column c shows period c - 1, and zero values are left blank,
                                    ' so only nonzero entries appear.
                                    If (xmrptab(item, identation, c - 1) <> 0) Then
                                        .Item(c, rowShown).Value = hFrmt(xmrptab(item, identation, c - 1))
                                        If (identation = 3 And Eldavex = True) Then
                                            ' A scheduled receipt is flagged when the previous
                                            ' period's on-hand (index c - 2) already covers this
                                            ' period's gross requirements plus a(r0, 6): on-hand
                                            ' 50, gross 40 and a(r0, 6) = 10 flag it.
                                            If xmrptab(item, 2, c - 2) >= xmrptab(item, 1, c - 1) + a(r0, 6) Then
                                                ssRowCellForeColor(Problem, rowShown, c, 255)
                                                row0 = True
                                            End If
                                        End If
                                        If (identation = 5 And Eldavex = True) Then
                                            ' Planned receipts are flagged in periods whose index
                                            ' c - 2 is below a(r0, 2).
                                            If c - 2 < a(r0, 2) Then ssRowCellForeColor(Problem, rowShown, c, 255) : row0 = True
                                        End If
                                        If (identation = 6 And Eldavex = True) Then
                                            ' An order release is flagged when the same period has
                                            ' positive planned receipts and c - 2 is below a(r0,
                                            ' 2); the first written column is always flagged when
                                            ' its value is nonzero.
                                            If (xmrptab(item, 5, c - 1) > 0) And (c - 2 < a(r0, 2)) Then
                                                ssRowCellForeColor(Problem, rowShown, c, 255) : row0 = True
                                            End If
                                            If c = jStart Then ssRowCellForeColor(Problem, rowShown, c, 255) : row0 = True
                                        End If
                                        ' With Render, a nonzero order release in column 1 is
                                        ' colored without setting row0, so on its own it does not
                                        ' mark the table's marker row.
                                        If (identation = 6 And Render = True And c = 1) Then
                                            ssRowCellForeColor(Problem, rowShown, c, 255)
                                        End If
                                    End If
                                Else
                                    If xmrptab(item, identation, c) <> 0 Or identation = 2 Then
                                        .Item(c, rowShown).Value = hFrmt(xmrptab(item, identation, c))
                                        ' In this branch on-hand values below a(r0, 6) are
                                        ' flagged, and zero on-hand values are written too, so an
                                        ' empty period shows 0 rather than a blank.
                                        If (identation = 2 And (xmrptab(item, identation, c) < a(r0, 6))) Then
                                            ssRowCellForeColor(Problem, rowShown, c, 255)
                                            row0 = True
                                        End If
                                    End If
                                End If
                            Next
                            ' After the loop, column 1 of the on-hand row is set from index 1 with
                            ' color 0 when that value is positive, replacing what the loop wrote
                            ' there; this runs in both layouts.
                            c = 1
                            If identation = 2 Then

                                If (xmrptab(item, identation, c) > 0) Then
                                    .Item(c, rowShown).Value = hFrmt(xmrptab(item, identation, c))
                                    ssRowCellForeColor(Problem, rowShown, c, 0)
                                End If
                            End If
                        Else
                            '1-0-0 (low level)   
                            .Item(0, rowShown).Value = yrname(r0) & " (" & Str(lowlevel(r0)) & ")"

                            ' The plain header reads like "A ( 2)" because Str pads positive
                            ' numbers with a space. Eldavex then rebuilds it: itemIndex comes from
                            ' the first character of the item name, so "B" gives 66 - 64 = 2, and
                            ' that index is used to look up the description.
                            If DrawDeclIOV5.Eldavex = True Then
                                y = DrawDeclIOV5.yrname(r0)
                                itemIndex = Asc(DrawDeclIOV5.yrname(r0)) - 64
                                If krmItemDes(itemIndex) <> "" Then y = DrawDeclIOV5.yrname(r0) & " - " & krmItemDes(itemIndex) & ";"
                                ' The lot-size suffix follows a(r0, 5): 0 gives "Lot for lot",
                                ' values up to 6 a POQ, and larger values an FOQ. For example,
                                ' a(r0, 5) = 4 gives "POQ =  4", where the double space comes from
                                ' Str.
                                If a(r0, 5) = 0 Then
                                    .Item(0, rowShown).Value = y & " Lot for lot"
                                ElseIf a(r0, 5) <= 6 Then
                                    .Item(0, rowShown).Value = y & " POQ = " & Str(a(r0, 5))
                                Else
                                    .Item(0, rowShown).Value = y & " FOQ = " & Str(a(r0, 5))
                                End If
                            End If

                            ' Header rows get a light gray background across every column, which
                            ' separates one item's table from the next.
                            For c = 0 To .ColumnCount - 1
                                ssRowCellBackColor(Problem, rowShown, c, Drawing.Color.LightGray)
                            Next
                        End If
nextRow:
                    Next
                Case "LOT"
                    ' A fixed 5-by-5 grid; column 0 names the method and columns 1 to 4 the cost
                    ' parts.
                    m = 5 : nc = 5
                    ssCreate(Problem, m, nc)
                    .Columns(0).Name = "Method"
                    .Columns(1).Name = "Setup cost"
                    .Columns(2).Name = "Holding cost"
                    .Columns(3).Name = "Shortage cost"
                    .Columns(4).Name = "Total cost"
                Case "STA"
                    ' nrows + 5 rows; columns 1 and 2 reuse the input headers, and column 0 is
                    ' left unnamed here.
                    m = nrows + 5 : nc = 5
                    ssCreate(Problem, m, nc)

                    .Columns(1).Name = DrawDeclIOV5.ycname(1)
                    .Columns(2).Name = DrawDeclIOV5.ycname(2)
                    .Columns(3).Name = "k^2"
                    .Columns(4).Name = "k^2*Pr(k)"
                Case "AGG"
                    ' Sizes come from aggTRnRowsOut and aggTRnColsOut, with two columns beyond the
                    ' output column count; columns 1 to nrows take the input row names.
                    ssCreate(Problem, aggTRnRowsOut + 1, aggTRnColsOut + 2)
                    .Name = yptitle
                    Dim CW = 1
                    ssSetGridSizes(Problem, CW, 0, 0)
                    ssAllowInput(Problem, 0)
                    For identation = 1 To nrows
                        .Columns(identation).name = DrawDeclIOV5.yrname(identation)
                    Next

                    ' In book 5, when a(6, 7) is positive, an Excess Capacity column is placed
                    ' before Capacity, which pushes Capacity to column nrows + 2.
                    If DrawDeclIOV5.booknumber = 5 And a(6, 7) > 0 Then
                        .Columns(nrows + 1).Name = "Excess Capacity"
                        .Columns(nrows + 2).Name = "Capacity"
                        ssColumnforeColor(Problem, nrows + 2, solClranswer2)
                    Else
                        ssColumnforeColor(Problem, nrows + 1, solClranswer2)
                        .Columns(nrows + 1).Name = "Capacity"
                    End If
                Case "REL"
                    ' The row count comes from a(1, 1); submodel 4 labels the count column as
                    ' parallel and any other submodel as series.
                    m = a(1, 1) : nc = 2
                    ssCreate(Problem, m, nc)
                    If submodel = 4 Then
                        .Columns(0).Name = "Number in parallel"
                    Else
                        .Columns(0).Name = "Number in series"
                    End If
                    .Columns(1).Name = "Reliability"
                Case "PRD"
                    ' This layout drops one input row and one input column.
                    m = DrawDeclIOV5.nrows - 1
                    nc = DrawDeclIOV5.ncols - 1

                    ssCreate(Problem, m, nc)
                    ssSetGridSizes(output2.Problem, 1.0, 0, 0)

                    For c = 1 To .ColumnCount - 1  'changed here Jan 10 for "="
                        ' Each column compares adjacent input columns: column 1 reads "ycname(3)
                        ' vs. ycname(2)" and column 2 reads "ycname(4) vs. ycname(3)"; FromWin32
                        ' converts the stored Win32 color integer.
                        .Columns(c).name = DrawDeclIOV5.ycname(c + 2) & " vs. " & DrawDeclIOV5.ycname(c + 1)
                        .Columns(c).defaultcellstyle.forecolor = Drawing.ColorTranslator.FromWin32(solClranswer)


                    Next

                Case "TRA", "ASS"
                    ' TRA and ASS both start from nrows - 1 rows (1 + nrows - 2 is the same count)
                    ' and ncols columns; only TRA adds a row or a column when dummyrow or dummycol
                    ' is nonzero.
                    If DrawDeclIOV5.yext = "TRA" Then
                        m = DrawDeclIOV5.nrows - 1 : nc = DrawDeclIOV5.ncols
                        If dummyrow <> 0 Then m += 1
                        If dummycol <> 0 Then nc += 1
                    Else
                        m = 1 + DrawDeclIOV5.nrows - 2 : nc = DrawDeclIOV5.ncols
                    End If

                    ssCreate(Problem, m, nc)
                    ssSetGridSizes(output2.Problem, 1.0, 0, 0)

                    For c = 1 To .ColumnCount - 1
                        ' Naming runs to ColumnCount - 1, so a dummy column added above takes its
                        ' name from ycname(ncols).
                        .Columns(c).name = DrawDeclIOV5.ycname(c)
                        .Columns(c).defaultcellstyle.forecolor = Drawing.ColorTranslator.FromWin32(solClranswer)

                    Next

                Case "INV"
                    ' nrows - 5 range rows and seven fixed columns.
                    ssCreate(Problem, DrawDeclIOV5.nrows - 5, 7)
                    ssSetGridSizes(Problem, 0, 0, 0) 'changed Dec 5
                    .Columns(0).Name = "Range"

                    .Columns(1).Name = "Q* (Square root formula)"
                    .Columns(2).Name = "Order Quantity"
                    .Columns(3).Name = "Total Setup Cost"
                    .Columns(4).Name = "Total Holding Cost"
                    .Columns(5).Name = "Total Unit Cost"
                    .Columns(6).Name = "Total Cost"
                    ' Columns 1 to 4 use solClranswer2, and the two total columns use
                    ' solClranswer.
                    ssColumnforeColor(Problem, 1, solClranswer2)
                    ssColumnforeColor(Problem, 2, solClranswer2)
                    ssColumnforeColor(Problem, 3, solClranswer2)
                    ssColumnforeColor(Problem, 4, solClranswer2)
                    ssColumnforeColor(Problem, 5, solClranswer)
                    ssColumnforeColor(Problem, 6, solClranswer)

                Case "BAL"
                    ssCreate(Problem, DrawDeclIOV5.nrows + 8, 5)
                    .Columns(0).Name = "Station"
                    .Columns(1).Name = "Task"
                    If Eldavex = True Then .Columns(1).Name = "Work element"
                    ' The time unit is read from the results form's combo box and reused in both
                    ' time headers and in the grid name.
                    timewordx = (results.ComboTimeUnit.Text)
                    .Columns(2).Name = "Time (" & timewordx & ")"
                    .Columns(3).Name = "Time left (" & timewordx & ")"
                    .Columns(4).Name = "Ready tasks"
                    If Eldavex = True Then .Columns(4).Name = "Ready work elements"
                    ' The grid name states the balancing rule, taken from albtog1 or albtogKRM by
                    ' method, and the cycle time; Str adds a leading space, giving "equal to  10
                    ' minutes" for a cycle time of 10.
                    If Eldavex = False Then .Name = "Balance using " & albtog1(DrawDeclIOV5.method) & " - " & "cycle time equal to " & Str(cyctime) & " " & timewordx Else .Name = "Balance using " & albtogKRM(DrawDeclIOV5.method) & " - " & "cycle time equal to " & Str(cyctime) & " " & timewordx
                    ssSetGridSizes(Problem, 1.2, 0, 0)
                    ssAllowInput(Problem, 0)
                    ' This case alone also sets readytoload and makes the grid visible, in
                    ' addition to the readytoload2 that every case sets at the end.
                    readytoload = True
                    .Visible = True
                Case "LAY"
                    ' One row per ordered pair of departments, plus one: with ncols = 5, nocol = 4
                    ' and the grid has 17 rows.
                    nocol = DrawDeclIOV5.ncols - 1
                    ssCreate(Problem, nocol * nocol + 1, 7)
                    .Columns(0).Name = "From Department"
                    .Columns(1).Name = "Room"
                    If DrawDeclIOV5.booknumber = 5 Then .Columns(1).Name = "Location"
                    .Columns(2).Name = "To Department"
                    .Columns(3).Name = "Room"
                    If DrawDeclIOV5.booknumber = 5 Then .Columns(3).Name = "Location"
                    .Columns(4).Name = "Distance"
                    .Columns(5).Name = "Trips"
                    If DrawDeclIOV5.Eldavex = True Then .Columns(5).Name = "Closeness Factor"
                    .Columns(6).Name = "Total (Trips*Distance)"
                    ssSetGridSizes(Problem, 1, 0, 0)
                    If DrawDeclIOV5.Eldavex = True Then
                        .Columns(6).Name = "Weighted Distance Scores"
                        ' The 20% widening runs after ssSetGridSizes, so it scales the width that
                        ' call leaves.
                        .Columns(6).Width *= 1.2
                    End If
                    ssColumnforeColor(Problem, 6, solClranswer)

                Case "GAM"
                    ' nrowsgame + 2 rows; columns 1 to ncolsgame - 1 each hold one column
                    ' strategy's products, and column ncolsgame holds the row sum.
                    ssCreate(Problem, nrowsgame + 2, ncolsgame + 1)
                    For c = 1 To ncolsgame - 1
                        .Columns(c).name = "Col mix" & Str(c) & " * cell payoff"
                    Next
                    .Columns(ncolsgame).name = "Expected Value (row sum)"
                    ssSetGridSizes(Problem, 0, 0, 0)
                    ssColumnforeColor(Problem, ncolsgame, solClranswer)

                Case "SIM"
                    ' value1 rows and four columns.
                    ssCreate(Problem, value1, 4)
                    .columns(0).name = "Number"
                    .columns(1).name = "Random Number"
                    .columns(2).name = "Category"
                    .columns(3).name = "Value"
                    ssSetGridSizes(Problem, 0, 0, 0)
                    ' Order matters here: column 2 copies column 0's width before column 0 takes
                    ' column 1's.
                    .columns(2).Width = .Columns(0).Width
                    .columns(0).Width = .Columns(1).Width
                    ssColumnforeColor(Problem, 1, solClranswer2)
                    ssColumnforeColor(Problem, 2, solClranswer)
                Case "LIN"
                    ' nrows + ncols rows and six columns, none named here.
                    ssCreate(Problem, 1 + DrawDeclIOV5.nrows + DrawDeclIOV5.ncols - 1, 6)
                    ssSetGridSizes(Problem, 0, 0, 0) 'changed Dec 5
                Case "JOB"
                    ' 1 + nrows - 1 is simply nrows rows.
                    ssCreate(Problem, 1 + DrawDeclIOV5.nrows + -1, 3)
                    .Columns(0).Name = "Step"
                    .Columns(1).Name = "Job"
                    .Columns(2).Name = "Position"
                    ssSetGridSizes(Problem, 0, 0, 0) 'changed Dec 5
                    ' Column 1 takes column 0's width before column 0 takes column 2's.
                    .Columns(1).Width = .Columns(0).Width
                    .Columns(0).Width = .Columns(2).Width
                Case "FAC"
                    ' Two rows more than the input rows, plus one label column and ncols named
                    ' columns.
                    ssCreate(Problem, 1 + DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 1)
                    For c = 1 To DrawDeclIOV5.ncols
                        .Columns(c).name = DrawDeclIOV5.ycname(c)
                    Next

                Case "LOC"
                    ' Only submodels 1 and 3 create a new grid; for any other submodel the
                    ' existing grid is only resized and passed to ssAllowInput below.
                    Select Case DrawDeclIOV5.submodel
                        Case 1
                            ssCreate(Problem, 1 + DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 1)
                            For c = 1 To DrawDeclIOV5.ncols
                                .Columns(c).name = DrawDeclIOV5.ycname(c)
                            Next
                        Case 3
                            ' Columns 1 and 2 hold Center and COG, then one column per input row
                            ' starts at column 3, giving nrows + 3 columns in all.
                            ssCreate(Problem, 1 + DrawDeclIOV5.nrows + 1, DrawDeclIOV5.nrows + 1 + 2)
                            For c = 1 To DrawDeclIOV5.nrows
                                .Columns(c + 2).name = DrawDeclIOV5.yrname(c)
                            Next
                            .Columns(1).Name = "Center"
                            .Columns(2).Name = "COG (Weighted Center)"
                            ssColumnforeColor(Problem, 1, solClranswer)
                            ssColumnforeColor(Problem, 2, solClranswer)
                    End Select
                    ssSetGridSizes(Problem, 0, 0, 0) 'changed Dec 5
                    ssAllowInput(Problem, 0)

                Case "INT", "MIX"
                    ' 1 + iteration rows; five fixed columns, then ncols - 2 variable columns
                    ' named from ycname(1), ending at index ncols + 2.
                    ssCreate(Problem, 1 + iteration, DrawDeclIOV5.ncols + 3) 'transferred outside of the loop Oct 5 
                    .Columns(0).Name = "Iteration"
                    .Columns(1).Name = "Level"
                    .Columns(2).Name = "Added constraint"

                    .Columns(3).Name = "Solution type"
                    .Columns(4).Name = "Solution Value"
                    For c = 1 To DrawDeclIOV5.ncols - 2
                        .Columns(c + 4).name = DrawDeclIOV5.ycname(c)
                    Next
                    ssSetGridSizes(Problem, 0.8, 0, 0) 'changed Dec 5
                    ' Column 0 copies column 1's width after ssSetGridSizes has set it.
                    .Columns(0).Width = .Columns(1).Width

                    ssAllowInput(Problem, 0)
                Case "FOR"
                    ' ncol1 counts rows, not columns: 1 + nrows + iaddon, plus one more for
                    ' submodel 1.
                    ncol1 = 1 + DrawDeclIOV5.nrows + iaddon

                    If submodel = 1 Then ncol1 += 1

                    ' ncol2 is the number of named columns, jMape plus one in Eldavex; ssCreate
                    ' adds the label column on top.
                    ncol2 = jMape
                    If DrawDeclIOV5.Eldavex Then ncol2 = ncol2 + 1
                    ssCreate(Problem, ncol1, ncol2 + 1)
                    ' For method 9, column 3 reuses column 2's header; this writes into
                    ' DrawDeclIOV5.ycname itself, so the change outlasts this grid.
                    If DrawDeclIOV5.method = 9 Then DrawDeclIOV5.ycname(3) = DrawDeclIOV5.ycname(2)
                    For c = 1 To ncol2
                        .Columns(c).name = DrawDeclIOV5.ycname(c)

                        ' Columns past 2 get the answer color; for submodel 4 or method 9, column
                        ' 3 is left out, so coloring starts at column 4.
                        If c > 2 AndAlso ((submodel <> 4 And Not method = 9) Or c > 3) Then
                            .Columns(c).defaultcellstyle.forecolor = Drawing.ColorTranslator.FromWin32(solClranswer)
                        End If
                    Next

                    ssSetGridSizes(Problem, 0.8, 0, 0)

                    ' For submodel 1, column 2 is shown only when method is from 5 to 8.
                    If (method < 5 Or method >= 9) And submodel = 1 Then
                        .Columns(2).Visible = False
                    Else
                        .Columns(2).Visible = True
                    End If


                Case "GOA"
                    ' Three stacked sections of ncols - 5, pmax + 1 and nrows + 1 rows; ncols = 8,
                    ' pmax = 2 and nrows = 4 give 3 + 3 + 5 = 11 rows.
                    ssCreate(Problem, 1 + (1 + DrawDeclIOV5.ncols - 6) + (1 + pmax) + (1 + DrawDeclIOV5.nrows) - 1, 4)
                    ssSetGridSizes(output2.Problem, 1.3, 0, 0)
                    .Columns(0).Name = "Item"

                Case "BRE"
                    ' nrows + 6 rows; here and in DEC, ssSetGridSizes gets 2 as its third
                    ' argument, unlike in the other cases.
                    ssCreate(Problem, 1 + DrawDeclIOV5.nrows + 5, DrawDeclIOV5.ncols + 1)
                    ssSetGridSizes(output2.Problem, 1.0, 0, 2)
                    For c = 1 To DrawDeclIOV5.ncols
                        .Columns(c).name = DrawDeclIOV5.ycname(c)
                    Next

                Case "DEC"
                    ssCreate(Problem, 1 + DrawDeclIOV5.nrows, DrawDeclIOV5.ncols + 2)
                    ssSetGridSizes(output2.Problem, 1.0, 0, 2)
                    For c = 1 To DrawDeclIOV5.ncols
                        .Columns(c).name = DrawDeclIOV5.ycname(c)
                    Next

                    ' The extra last column holds each row's expected value.
                    .Columns(DrawDeclIOV5.ncols + 1).Name = "Row sum (Exp Val)"
                Case "WAI"

                    .Name = "Probabilities"

                    ' One row for each k from 0 to nupper; submodels 6 and 7 take the bound from
                    ' a(5, 1) instead.
                    f = 1 + nupper

                    If submodel = 6 Or submodel = 7 Then
                        f = 1 + DrawDeclIOV5.a(5, 1)
                    End If

                    ssCreate(Problem, f, 4)
                    ssSetGridSizes(output2.Problem, 1.2, 0, 0)
                    ' Column 0 copies column 1's width.
                    .Columns(0).Width = .Columns(1).Width
                    .Columns(0).Name = "k  "
                    .Columns(1).Name = "Prob (num in sys = k)  "
                    .Columns(2).Name = "Prob (num in sys <= k)  "
                    .Columns(3).Name = "Prob (num in sys >k)  "
                Case "LOC"
                    ssCreate(Problem, 1 + DrawDeclIOV5.nrows, DrawDeclIOV5.ncols + 1)
                    ssSetGridSizes(output2.Problem, 0, 0, 0)
                    For c = 0 To DrawDeclIOV5.ncols
                        .Columns(c).name = DrawDeclIOV5.ycname(c)
                        If c > 1 Then .Columns(c).defaultcellstyle.forecolor = Drawing.ColorTranslator.FromWin32(solClranswer)
                    Next
                Case "PRO"

                    Select Case (DrawDeclIOV5.submodel)
                        Case 3
                            If DrawDeclIOV5.Eldavex = False Then

                                ' The row count is the span pstart - pEnd + 1, rounded up when
                                ' fractional: pstart 20.5 and pEnd 15 give 6.5, hence 7 rows. Int
                                ' floors, so for a positive fraction, adding 1 gives the ceiling.
                                delta = pstart - pEnd + 1

                                If delta <> Int(delta) Then
                                    delta = Int(delta) + 1
                                End If
                                deltaRows = CInt(delta)

                                ssCreate(Problem, deltaRows, 4)
                                ssSetGridSizes(output2.Problem, 0.8, 0, 0)

                                .Columns(0).Name = "Project time"
                                .Columns(1).Name = "Period cost"
                                ssColumnforeColor(Problem, 1, solClranswer2)
                                .Columns(2).Name = "Cumulative cost"
                                ssColumnforeColor(Problem, 2, solClranswer)
                                .Columns(3).Name = "Activities to crash"
                                ssColumnforeColor(Problem, 3, solClranswer)
                            Else

                                delta = pstart - pEnd + 1

                                If delta <> Int(delta) Then
                                    delta = Int(delta) + 1
                                End If
                                deltaRows = CInt(delta)

                                ' The Eldavex layout keeps the same row count but adds six cost
                                ' columns and one column per activity.
                                ssCreate(Problem, deltaRows, DrawDeclIOV5.nrows + 8)
                                ssSetGridSizes(output2.Problem, 0.8, 0, 0)

                                ' Activity names go into columns 7 to nrows + 6.
                                For c = 1 To DrawDeclIOV5.nrows
                                    .Columns(c + 6).name = DrawDeclIOV5.yrname(c)
                                Next
                                .Columns(0).Name = "Project time"
                                .Columns(1).Name = "Period crash cost"
                                ssColumnforeColor(Problem, 1, solClranswer2)
                                .Columns(2).Name = "Cumulative crash cost"
                                ssColumnforeColor(Problem, 2, solClranswer2)
                                .Columns(3).Name = "Original costs"
                                ssColumnforeColor(Problem, 3, solClranswer2)
                                .Columns(4).Name = "Indirect costs"
                                ssColumnforeColor(Problem, 4, solClranswer2)
                                .Columns(5).Name = "Penalty costs"
                                ssColumnforeColor(Problem, 5, solClranswer2)
                                .Columns(6).Name = "Total project cost"
                                ssColumnforeColor(Problem, 6, solClranswer)
                            End If

                        Case 2
                            ' 18 columns: 1 to 16 are named from ycname and column 17 holds the
                            ' variance.
                            ssCreate(Problem, DrawDeclIOV5.nrows + 3, 18)
                            ssSetGridSizes(output2.Problem, 0.8, 0, 0)

                            ' Column 1 is set to 70% of column 3's width, and column 2 then copies
                            ' column 1.
                            .Columns(1).Width = .Columns(3).Width * 0.7
                            .Columns(2).Width = .Columns(1).Width

                            For c = 1 To 16
                                .Columns(c).name = DrawDeclIOV5.ycname(c)
                            Next

                            ' minmaxtog = 1 hides columns 1 and 2.
                            If DrawDeclIOV5.minmaxtog = 1 Then
                                .Columns(1).Visible = False
                                .Columns(2).Visible = False
                            End If

                            .Columns(17).Name = "Variance"

                            For c = 6 To 16
                                .Columns(c).defaultcellstyle.forecolor = Drawing.ColorTranslator.FromWin32(solClranswer)
                            Next

                            ' Columns 7 to 15 are colored above but then hidden, so of columns 6
                            ' to 16 only 6 and 16 stay visible.
                            For c = 7 To 15
                                .Columns(c).Visible = False
                            Next

                        Case 4
                            ' nrows + 2 rows, and one column for each whole period up to
                            ' projtime_nxtinteger.
                            ssCreate(Problem, DrawDeclIOV5.nrows + 2, projtime_nxtinteger + 1)
                            ssSetGridSizes(output2.Problem, 0.8, 0, 0)
                            For c = 1 To projtime_nxtinteger
                                ' Str's leading space gives headers like "Period 3".
                                .Columns(c).name = "Period" & Str(c)
                            Next
                    End Select

                Case "LEA"
                    ' 1 + learn_nTableRows - 1 is learn_nTableRows rows.
                    ssCreate(Problem, 1 + learn_nTableRows - 1, 3)
                    ssSetGridSizes(output2.Problem, 1.0, 0, 0)
                    .Columns(0).Width = .Columns(1).Width
                    'for the learning questions, highlight the cell with the probelm/solution.
                    ssColumnforeColor(Problem, 1, solClranswer)
                    ssColumnforeColor(Problem, 2, solClranswer2)

                    .Columns(0).Name = "Unit"
                    .Columns(1).Name = "Production Time"
                    .Columns(2).Name = "Cumulative Time"
                Case "NET"
                    Select Case DrawDeclIOV5.submodel
                        Case 1
                            ' numNodes - 1 rows, one per branch listed.
                            ssCreate(Problem, (1 + numNodes) - 2, 5)
                            ssSetGridSizes(output2.Problem, 1, 0, 0)
                            .Columns(0).Name = "Branch"
                            .Columns(1).Name = "Starting node"
                            .Columns(2).Name = "Ending node"
                            .Columns(3).Name = "Cost"
                            .Columns(4).Name = "Cumulative cost"

                        Case 2
                            ' numNodes rows, and a label column plus one column per node, named
                            ' from rn.
                            ssCreate(Problem, (1 + numNodes) - 1, (1 + numNodes))
                            ssSetGridSizes(output2.Problem, 1, 0, 0)

                            For c = 1 To numNodes
                                .Columns(c).name = rn(c)
                            Next
                            .Columns(0).Width = .Columns(1).Width
                        Case 3
                            ' netiteration - 1 rows; the grid name carries the total flow,
                            ' cumflow.
                            ssCreate(Problem, (1 + netiteration) - 2, 4)
                            ssSetGridSizes(Problem, 0, 0, 0) 'changed Dec 5
                            .Name = "Maximal flow = " + Str(cumflow)
                            .Columns(0).Name = "Iteration"
                            .Columns(1).Name = "Path"
                            .Columns(2).Name = "Flow"
                            .Columns(3).Name = "Cumulative Flow"
                            ' Widths are fractions of the grid width that sum to 0.8 (0.1 + 0.1 +
                            ' 0.125 + 0.475), and they are set after ssSetGridSizes so they
                            ' replace its widths.
                            .Columns(0).Width = 0.1 * .Width
                            .Columns(2).Width = 0.1 * .Width
                            .Columns(3).Width = 0.125 * .Width
                            .Columns(1).Width = 0.475 * .Width
                            .Refresh()
                    End Select
                Case "MAR"
                    ' value1 blocks of nrows + 4 rows, less one: value1 = 2 and nrows = 3 give 13
                    ' rows.
                    ssCreate(Problem, value1 * (nrows + 4) - 1, nrows + 1)
                    ssSetGridSizes(Problem, 0, 0, 0)
                    .Name = yptitle + " Multiplications"
                    For c = 1 To nrows
                        .Columns(c).name = yrname(c)
                        .Columns(c).defaultcellstyle.forecolor = Drawing.ColorTranslator.FromWin32(solClranswer)
                    Next
            End Select

            ' A DataGridView header shows HeaderText rather than Name, so each name set above is
            ' copied into its header here.
            For c = 0 To .ColumnCount - 1
                .Columns(c).headertext = .Columns(c).name
            Next
            ' readytoload2 is set for every model type once the grid shape and headers are final.
            readytoload2 = True

            ' The FOR title built from yptitle and wtline is set after the Select, replacing the
            ' name cleared at the start.
            If ((DrawDeclIOV5.yext = "FOR") And submodel = 1) And (method = 2) Then
                .Name = DrawDeclIOV5.yptitle + ": " + wtline
            End If

            ' ssAllowInput is called with 1 and loadRowOutput2 runs last, after the grid size and
            ' headers are settled.
            ssAllowInput(Problem, 1)
            loadRowOutput2()
        End With
    End Sub
End Module
