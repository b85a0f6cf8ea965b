' Works out, for the cell the user has just entered in the Problem grid, which instruction text to
' show, which input type to pass to set_instruction, which columns are read-only or frozen, and
' which insert/delete items on the results menu are enabled. The current cell's row is turned into
' ey, an index into the row-name list yrname, using subrow and addtoprow. The cell then falls into
' one of three cases: the header row, the row-name column, or a data cell. In each case the model
' code yext and the form-level settings (submodel, minmaxtog, nrows, ncols, verify) pick the text
' and the input type. A second pass keyed on yext2 sets up drop-down cells and read-only columns,
' and verify mode adjusts the indexes. A frozen-column check comes next, then set_instruction is
' called, and the oneOfFew code and a few final overrides set the menu items. With On Error Resume
' Next in force, a statement that fails is skipped and the rest still runs.
Partial Public Class dataFormV5
    Inherits Form

    ''' <summary>
    ''' The sub reads Problem.CurrentCell as it is at call time, so it has to run after the grid's
    ''' current cell has moved. It returns nothing: its results go to set_instruction, to column
    ''' ReadOnly/Frozen flags and to the four results menu items.
    ''' </summary>
    Sub problemSetInput()
        ' colError and rowError start as the current cell's position and may be changed below:
        ' column 0 can become column 1, and rows are clamped in verify mode. The changed values
        ' decide which column's flags are set and read.
        Dim colError As Integer
        Dim rowError As Integer
        Dim topRow As Integer
        Dim otheri As Integer
        Dim cellName As String
        Dim yName As String
        ' oneOfFew picks the menu pattern applied near the end. 0 disables all four insert/delete
        ' items, 1 enables all of them, 2 enables all but Delete Rows, 3 enables all but Delete
        ' Columns, and 4 enables only Insert Rows and Delete Rows.
        Dim oneOfFew As Integer
        ' dropDownCell is set to -1 only in the drop-down branches of the yext2 block further
        ' down. The frozen-column check near the end reads it, so that a drop-down cell keeps its
        ' drop-down text instead of the locked message.
        Dim dropDownCell As Integer
        Dim ey As Integer
        Dim ax As Object
        Dim vr As Object
        Dim oImm As Object
        Dim instret As String = ""
        Dim vertCellName As String = ""
        Dim startRow As Integer
        Dim mz As Object
        Dim semiCol As Object
        Dim tmpName As String
        Dim insertRow As Boolean
        ' rowOne and colOne are integers used as VB Booleans (-1 true, 0 false). colOne is set for
        ' the header row and rowOne for column 0. Both are tested at the end to adjust the menu
        ' items.
        Dim rowOne, colOne As Integer

            rowError = Problem.CurrentCell.RowIndex
            colError = Problem.CurrentCell.ColumnIndex
            ' startRow keeps the grid row as read here. The DEC row-name test below uses it rather
            ' than rowError.
            startRow = Problem.CurrentCell.RowIndex
            ' otheri is 0 and does not change in this sub, so every rowError + Val(otheri) test
            ' below compares rowError alone. For example, the TRA demand row matches when rowError
            ' = nrows.
            otheri = 0
            '============================================================================
            '=============================INSTRUCTIONS===================================
            '============================================================================
            On Error Resume Next
            ' The colour is reset before anything else because several branches turn the
            ' instruction red. Without the reset, the red would carry over to the next cell.
            results.rInstructionv5.ForeColor = Color.Black

            ' Nothing else runs unless editing has started. The grid, the menu items and the
            ' instruction stay as they were, apart from the colour reset above.
            If Not iStartEdit Then Return
            cellIsDropDown = False

            ' Clamping to 0 keeps the later Columns(colError) lookups and the column-0 test on a
            ' valid index.
            If colError < 0 Then colError = 0
            ' Outside verify mode, column 0 is made editable on every call. In verify mode, the
            ' column's existing ReadOnly flag decides whether the next test redirects the cell.
            If Not verify Then Problem.Columns(0).ReadOnly = False
            dropDownCell = 0
            ' Column 0 cannot be edited when it is read-only. The cell is then handled as column
            ' 1, and a Right-arrow keystroke is queued so that the grid cursor moves there as
            ' well.
            If (colError = 0) And (Problem.Columns(0).ReadOnly = True) Then
                colError = 1
                rowError = Problem.CurrentCell.RowIndex
                SendKeys.Send("{right}")
            End If
            vr = rowError
            ' ey is rowError shifted by subrow and pulled back by addtoprow. For example, with
            ' subrow 0 and addtoprow 1, grid row 0 gives ey = -1, which equals topRow and so
            ' selects the header-row branch.
            ey = CInt(vr + subrow - addtoprow)
            topRow = -addtoprow
            ' A negative ey has no row name, so vertCellName stays empty for rows above the data.
            If ey >= 0 Then vertCellName = LCase(yrname(ey))
            ax = colError
            If ax < 0 Then ax = 1
            If colError < 0 Then Problem.Item(colError, rowError).Value = 1
            ' The column name comes from ycname at the (possibly shifted) column index, in lower
            ' case, ready to be put inside instruction sentences.
            cellName = LCase(ycname(ax))
            ' These are the defaults: input type 6 and the full-access menu pattern 1. Each model
            ' case below changes only what differs for that model.
            cell_input_type = 6
            oneOfFew = 1
            ' Header row: column 0 here is the corner cell, and the other columns hold column
            ' names.
            If ey = topRow Then
                colOne = -1
                If colError = 0 Then
                    rowOne = -1
                    ' The corner is locked with input type 0 unless the cell is a drop-down. Since
                    ' dropDownCell is set to -1 only in the later yext2 block, the test here sees
                    ' the value 0 assigned above.
                    If dropDownCell = 0 Then
                        instret = "This cell can not be changed."
                        cell_input_type = 0
                    End If
                    ' A third column with a blank header sets pattern 2 (no Delete Rows). The
                    ' model cases that follow may still raise the pattern to 4.
                    If (Problem.ColumnCount > 2) Then
                        If (Problem.Columns(2).HeaderText = "") Then oneOfFew = 2
                    End If
                    Select Case yext
                        Case Is = "AGG"
                            oneOfFew = 4
                        Case Is = "BRE"
                            oneOfFew = 4
                        Case Is = "GOA"
                            oneOfFew = 4
                        Case Is = "JOB"
                            oneOfFew = 4
                        Case Is = "LOC"
                            If submodel = 1 Then oneOfFew = 4
                        Case Is = "PRD"
                            oneOfFew = 4
                        ' FOR replaces the lock that was just set: its corner becomes an editable
                        ' name cell with input type 6.
                        Case Is = "FOR"
                            cell_input_type = 6
                            instret = "Enter the name for this column."
                    End Select
                Else
                    ' The other header cells name a column. The sentence is built from genColName
                    ' in lower case, and some models replace or extend it below.
                    instret = "Enter the name for this " & LCase(genColName) & "."
                    Select Case yext
                        Case Is = "FOR"
                            ' This applies only to data column 1 in grid row 0 under FOR submodel
                            ' 2.
                            If submodel = 2 And rowError = 0 And colError = 1 Then instret = "Enter the name for the dependent variable"

                        Case Is = "TRA"
                            ' Column ncols is TRA's last model column, the same one whose data
                            ' cells take the supply figures further down.
                            If colError = ncols Then instret = "This is usually 'Supply' but you may rename it if you like."
                        Case Is = "LIN", "INT", "MIX"
                            ' For LIN, INT and MIX, the headers of the last two columns (ncols - 1
                            ' and ncols) are locked, and the headers from ncols - 1 onward get
                            ' pattern 4. For example, with ncols = 5 the headers of columns 4 and
                            ' 5 are locked.
                            If colError >= ncols - 1 Then
                                If dropDownCell = 0 Then
                                    instret = "This cell can not be changed."
                                    cell_input_type = 0
                                End If
                            End If
                            If colError > ncols - 2 Then oneOfFew = 4

                        Case Is = "LOC"
                            ' LOC submodels 3 and below lock the header of column 1.
                            If colError = 1 And submodel <= 3 Then
                                cell_input_type = 0
                            End If
                        Case Is = "GOA"
                            ' GOA locks the headers of columns 1 to 4 and limits the menu to row
                            ' insert and delete.
                            If colError <= 4 Then
                                cell_input_type = 0
                                oneOfFew = 4
                            End If
                        Case Is = "GAM"
                            instret = "Enter the name for this column strategy"

                        Case Is = "JOB"
                            ' The JOB header is locked unless ncols is 2 or the cell is in column
                            ' 2.
                            If (ncols <> 2) And (colError <> 2) Then cell_input_type = 0
                            oneOfFew = 4
                    End Select
                    ' colOne marks the header row for the Insert Rows rule at the end. A blank
                    ' header in column 2 resets oneOfFew to 2, even after a model case above set
                    ' it to 4.
                    colOne = -1
                    If Problem.Columns(2).HeaderText = "" Then oneOfFew = 2
                End If

            Else
                ' Below the header, column 0 holds row names. gr, when it is not empty, replaces
                ' the generic row word from genRowName.
                If colError = 0 Then
                    tmpName = genRowName
                    If gr <> "" Then tmpName = gr
                    instret = "Enter the name for this " & LCase(tmpName) & "."
                    rowOne = -1
                    Select Case yext
                        Case Is = "DEC"
                            ' For DEC submodel 1, the name in original grid row 1 is locked.
                            If submodel = 1 And Val(startRow) = 1 Then
                                cell_input_type = 0
                            End If
                        Case Is = "TRA"
                            ' The TRA name in row nrows sits on the same row as the demand figures
                            ' handled in the data-cell branch.
                            If rowError + Val(otheri) = nrows Then instret = "This is usually 'Demand' but you may rename it if you like."
                        Case Is = "LIN", "INT", "MIX"
                            ' For LIN, INT and MIX, the names in grid rows 0 and 1 are locked.
                            If rowError <= 1 Then
                                If dropDownCell = 0 Then
                                    instret = "This cell can not be changed."
                                    cell_input_type = 0
                                End If
                            End If
                        Case Is = "AGG"
                            oneOfFew = 4
                            ' AGG locks the names at or below row nrows.
                            If rowError >= nrows Then cell_input_type = 0
                        Case Is = "BAL", "LOT", "MAR", "MAT", "NET", "PRD", "PRO", "SIM"
                            oneOfFew = 4
                        Case Is = "LOC"
                            oneOfFew = 4
                        Case Is = "STA"
                            oneOfFew = 4
                        Case Is = "JOB"
                            oneOfFew = 4
                        Case Is = "BRE"
                            oneOfFew = 4
                        Case Is = "CAP"
                            oneOfFew = 4
                        Case Is = "GOA"
                            ' In this branch colError is 0, so the GOA test passes and the pattern
                            ' becomes 4.
                            If colError <= 4 Then oneOfFew = 4
                        Case Is = "LAY"
                            ' With mz = ncols - 1, LAY locks the names at ey = ncols and ey =
                            ' ncols + 1. For example, ncols = 4 locks ey 4 and 5, which are the
                            ' same rows the LAY data case locks.
                            mz = ncols - 1
                            If (ey = mz + 1) Or (ey = mz + 2) Then cell_input_type = 0
                    End Select
                Else
                    ' Data cell: input type 1 and full menu access are the defaults. The generic
                    ' text names the row and then the column; a two-column grid names only the
                    ' row.
                    cell_input_type = 1
                    oneOfFew = 1
                    instret = "Enter the value for " & vertCellName & " for " & cellName & "."
                    If Problem.ColumnCount = 2 Then instret = "Enter the value for the " & vertCellName
                    Select Case yext
                        Case Is = "STA"
                            oneOfFew = 4
                            ' For STA submodel 1, column 2 takes type 2 or 3 depending on
                            ' minmaxtog. For submodel 2 with minmaxtog 1, rows 0, 1 and 2 get
                            ' types 1, 2 and 3, and later rows keep type 1.
                            If submodel = 1 And colError = 2 And minmaxtog = 2 Then cell_input_type = 2
                            If submodel = 1 And colError = 2 And minmaxtog = 3 Then cell_input_type = 3
                            If submodel = 2 And minmaxtog = 1 Then
                                Select Case rowError
                                    Case Is = 0
                                        cell_input_type = 1
                                    Case Is = 1
                                        cell_input_type = 2
                                    Case Is = 2
                                        cell_input_type = 3
                                End Select
                            End If
                            If submodel = 2 And minmaxtog = 2 Then
                                cell_input_type = 1
                            End If
                            ' For submodels 0 and 1, minmaxtog 1 asks for one value per row.
                            ' minmaxtog 2 uses column 1 for midpoints and the other columns for
                            ' frequencies.
                            If submodel <= 1 And (minmaxtog = 1 Or minmaxtog = 2) Then
                                If minmaxtog = 1 Then
                                    instret = "Enter the numerical value of " & vertCellName
                                ElseIf colError = 1 Then
                                    instret = "Enter the midpoint of " & vertCellName
                                Else
                                    instret = "Enter the frequency (number of occurrences) for " & vertCellName
                                End If
                            End If
                        Case Is = "WOR"
                            ' WOR: submodel 1 uses type 2, submodel 2 uses type 3 only in column
                            ' 1, submodel 3 uses type 3, and other submodels keep type 1.
                            If submodel = 1 Then
                                cell_input_type = 2
                            ElseIf submodel = 2 And colError = 1 Then

                                cell_input_type = 3

                            ElseIf submodel = 3 Then
                                cell_input_type = 3
                            End If
                        Case Is = "PRD"
                            If rowError = 1 And colError = 1 Then cell_input_type = 0
                        Case Is = "DEC"
                            ' minmaxtog 1 calls the payoffs profit; any other value calls them
                            ' cost.
                            If (minmaxtog = 1) Then
                                yName = "profit "
                            Else
                                yName = "cost"
                            End If

                            If submodel = 1 Then
                                instret = "Enter the " & yName & " for " & vertCellName & " for " & cellName & "."
                                ' In DEC submodel 1, row 1 is the probability row. It uses input
                                ' type 3, and its text explains how "=" makes all probabilities
                                ' equal.
                                If rowError + Val(otheri) = 1 Then
                                    cell_input_type = 3
                                    instret = "Enter the probability for " & cellName & ". If you enter an equal sign (=) then all probabilities will be set equal."

                                End If


                            ElseIf submodel = 2 Then
                                ' In DEC submodel 2, each row is a branch. Columns 1 and 2 take
                                ' the start and end node numbers (type 7), column 3 takes a
                                ' probability (type 3), and other columns keep the profit/cost
                                ' text.
                                oneOfFew = 4

                                instret = "Enter the " & yName & " for " & vertCellName
                                If colError = 1 Or colError = 2 Then
                                    yName = "starting"
                                    If colError = 2 Then yName = "ending"
                                    cell_input_type = 7
                                    instret = "Enter the " & yName & " node number for " & vertCellName & "."
                                ElseIf colError = 3 Then
                                    cell_input_type = 3
                                    instret = "Enter the probability for " & vertCellName & ". Use 0 if the starting node is a decision node"
                                End If

                            ElseIf submodel = 4 Then
                                ' DEC submodel 4: rows 0 to 2 of column 1 are the three profit
                                ' inputs, shown in red. Rows 3 and 4 are locked in columns 1 and
                                ' 2. From row 5, column 1 uses type 2 and column 2 uses type 3.
                                If colError = 1 Then
                                    If rowError <= 2 Then
                                        results.rInstructionv5.ForeColor = Color.Red
                                        cell_input_type = 1
                                        If rowError = 0 Then
                                            instret = "Enter the regular profit. Typically this is either unit revenue minus unit cost or simply given explicitly."
                                        ElseIf rowError = 1 Then
                                            instret = "Enter the profit for Excess units. This may be NEGATIVE. This will be the salvage value minus the cost per unit. If units are not salvaged then this is simply the negative of the cost per unit."
                                        ElseIf rowError = 2 Then
                                            instret = "Enter the profit for units short. If shortages are not made up then this will be 0. If shortages can somehow be made up then this is the revenue per unit minus the cost per unit for the premium units that are purchased to fulfill the shortage."
                                        End If
                                    ElseIf rowError < 5 Then
                                        cell_input_type = 0
                                    Else
                                        cell_input_type = 2
                                    End If
                                ElseIf colError = 2 Then
                                    If rowError < 5 Then
                                        cell_input_type = 0
                                    Else
                                        cell_input_type = 3
                                    End If
                                End If
                            End If
                        Case Is = "BRE"

                            ' BRE starts every data cell at type 2 with pattern 4. Submodel 2
                            ' locks column 1 and disables all four menu items. Submodel 1 restores
                            ' full menu access and gives every row of column 1 type -1; the second
                            ' test overwrites the row-0 lock.
                            cell_input_type = 2
                            oneOfFew = 4
                            Select Case submodel
                                Case Is = 2
                                    If rowError = 0 And colError <= 1 Then cell_input_type = 0
                                    If colError = 1 Then cell_input_type = 0
                                    oneOfFew = 0
                                Case Is = 1
                                    oneOfFew = 1
                                    instret = "Enter the " & vertCellName

                                    If rowError = 0 And colError <= 1 Then cell_input_type = 0
                                    If colError = 1 Then cell_input_type = -1
                            End Select
                        Case Is = "FOR"
                            Select Case submodel
                                Case Is = 1
                                    instret = "Enter the " & cellName & " for " & vertCellName & "."
                                    oneOfFew = 4
                                    ' For FOR submodel 1 with method 2, column 4 holds weights
                                    ' indexed by grid row, so row 3 reads as the weight for 3
                                    ' periods ago. Column 4 is also made writable after the
                                    ' branches.
                                    If method = 2 Then
                                        If colError = 4 Then instret = "Enter the weight for " & Str(rowError) & " period(s) ago"
                                        cell_input_type = 2
                                    End If
                                Case Is = 2
                                    instret = "Enter the value of " & vertCellName & " for " & cellName & "."
                                Case Is = 3
                                    ' FOR submodel 3 locks the columns after column 1 in row 1.
                                    If colError > 1 And rowError + Val(otheri) = 1 Then
                                        cell_input_type = 0
                                    End If
                            End Select
                        Case Is = "TRA"
                            ' TRA puts demand in row nrows and supply in column ncols, and locks
                            ' the corner where they meet. For example, with nrows = 3 and ncols =
                            ' 4, cell (row 3, column 4) is locked, rows 0–2 by columns 1–3 are
                            ' shipping costs, row 3 is demand, and column 4 is supply.
                            If rowError + Val(otheri) = nrows And colError = ncols Then
                                cell_input_type = 0
                            ElseIf colError < ncols And rowError + Val(otheri) < nrows Then
                                instret = "Enter the cost of shipping one unit from " & vertCellName & " to " & cellName & "."
                            ElseIf rowError + Val(otheri) = nrows Then
                                instret = "Enter the demand at " & cellName & "."
                                cell_input_type = 2
                            ElseIf colError = ncols Then
                                instret = "Enter the supply at " & vertCellName & "."
                                cell_input_type = 2
                            End If
                        Case Is = "WAI"

                            ' WAI defaults to type 9. Row 4 depends on the submodel: 3 gives type
                            ' 2, and 4 or 6 to 9 give type 10. Column 0 is set read-only and
                            ' column 1 writable on every visit.
                            cell_input_type = 9
                            If submodel = 3 And rowError = 4 Then cell_input_type = 2
                            If submodel = 4 And rowError = 4 Then cell_input_type = 10

                            If submodel >= 6 And submodel <= 9 And rowError = 4 Then cell_input_type = 10
                            Problem.Columns(0).ReadOnly = True
                            Problem.Columns(1).ReadOnly = False

                            ' In verify mode, row 3 is locked for submodels 1, 2, 3, 4, 6 and 8,
                            ' and takes type 10 for the others. The row-0 test comes last, so row
                            ' 0 ends up locked in every case.
                            If verify Then
                                If rowError = 3 Then
                                    Select Case submodel
                                        Case Is = 1, 2, 3, 4, 6, 8
                                            If dropDownCell = 0 Then
                                                instret = "This cell can not be changed."
                                                cell_input_type = 0
                                            End If
                                        Case Else
                                            cell_input_type = 10
                                    End Select

                                End If
                            End If
                            If rowError = 0 Then cell_input_type = 0
                        Case Is = "INV"
                            ' INV defaults to type 9. For submodels below 6, rows 0 to 2 have
                            ' fixed texts, and row 2 (holding cost) uses type 8 in red.
                            cell_input_type = 9
                            Select Case submodel
                                Case Is < 6
                                    Select Case rowError
                                        Case Is = 0
                                            instret = "Enter the demand rate. The demand rate time unit must match the time unit for the holding cost."
                                        Case Is = 1
                                            instret = "Enter the setup cost."
                                        Case Is = 2
                                            cell_input_type = 8
                                            instret = "Enter the holding cost. It may be entered as a fixed cost or as a percentage."
                                            results.rInstructionv5.ForeColor = Color.Red
                                        ' Select Case takes the first match, so this case fires
                                        ' only when nrows - 1 is 3 or more. For example, nrows = 5
                                        ' gives row 4 type 2, with the unit-cost note added to the
                                        ' generic text.
                                        Case Is = nrows - 1
                                            cell_input_type = 2
                                            instret = instret & ". If the holding cost is expressed as a percentage then the unit cost must be strictly positive."
                                    End Select
                                    ' For submodels 2 and 4, rows 4 and 5 replace any earlier
                                    ' text, including the last-row note.
                                    If (submodel = 2 Or submodel = 4) And (rowError = 4 Or rowError = 5) Then
                                        cell_input_type = 2
                                        instret = "You may enter the DAILY demand rate directly or you may enter the number of days per year and the daily demand rate will be computed as d=D/days per year."
                                    End If
                                    ' In submodel 5, rows 3 and 4 are locked. From row 5 on, each
                                    ' row is a cost range: column 1 is the lower bound, column 2
                                    ' the upper bound and column 3 the unit cost.
                                    If submodel = 5 Then
                                        If rowError = 3 Or rowError = 4 Or (colError = 0 And rowError >= 3) Then
                                            cell_input_type = 0
                                        ElseIf rowError >= 5 Then
                                            Select Case colError
                                                Case Is = 1
                                                    instret = "Enter the lower bound for this cost range."
                                                Case Is = 2
                                                    instret = "Enter the upper bound for this cost range."
                                                Case Is = 3
                                                    instret = "Enter the cost per unit for this cost range."
                                            End Select
                                        End If
                                    End If
                                Case Is = 6
                                    oneOfFew = 4
                                    cell_input_type = 2
                                    instret = "Enter the " & cellName & " for " & vertCellName
                                Case Is = 7
                                    ' For INV submodel 7, Render makes the text use the row name.
                                    ' Otherwise rows 0 to 4 get fixed texts, and the two
                                    ' standard-deviation rows (1 and 4) use type 2.
                                    If Render = True Then
                                        instret = "Enter the " & vertCellName
                                    Else
                                        Select Case rowError
                                            Case Is = 0
                                                instret = "Depending on the specific model, this will either be the expected demand during lead time or the average daily demand."
                                            Case Is = 1
                                                cell_input_type = 2
                                                instret = "Enter the standard deviation for the demand. If demand is constant then enter 0."
                                            Case Is = 2
                                                instret = "Enter the desired service level percentage. For example, enter 95 if you want a 95% service level."
                                            Case Is = 3
                                                instret = "Depending on the specific model, this will either be the average lead time or enter a 1 for the model where the demand during lead time is given rather than the daily demand rate."
                                            Case Is = 4
                                                cell_input_type = 2
                                                instret = "Enter the standard deviation of the lead time days or enter 0 if the lead time days is fixed."
                                        End Select
                                    End If
                                Case Is = 8
                                    ' INV submodel 8: column 1 uses type 2 in rows 0–3 and from
                                    ' row 6, and is locked in rows 4–5. Column 2 is locked through
                                    ' row 5 and uses type 3 after it.
                                    If colError = 1 Then
                                        If rowError <= 3 Then
                                            cell_input_type = 2
                                        ElseIf rowError <= 5 Then
                                            cell_input_type = 0
                                        Else
                                            cell_input_type = 2
                                        End If
                                    ElseIf colError = 2 Then
                                        If rowError <= 5 Then
                                            cell_input_type = 0
                                        Else
                                            cell_input_type = 3
                                        End If
                                    End If
                            End Select
                        Case Is = "MAT"
                            ' MAT: columns 1 to 6 are per-item settings, and they limit the menu
                            ' to pattern 4. Columns 7 and up are period values with type 1. Column
                            ' 5 shows a red lot-policy text when Krajewski is set.
                            cell_input_type = 5
                            Select Case colError
                                Case Is = 1
                                    instret = "Enter the level (of indenture) for this item - DO NOT low level code."
                                Case Is = 2
                                    instret = "Enter the lead time for this component."
                                Case Is = 3
                                    instret = "Enter the number of components per parent component."
                                    cell_input_type = 2
                                Case Is = 4
                                    instret = "Enter the init inventory for item-Enter only 1 time even if item appears twice."
                                Case Is = 5
                                    instret = "Enter the Lot size (0 or 1 = lot for lot)."
                                    If Krajewski = True Then
                                        instret = "Enter the Lot sizing policy. 0 or 1 means lot for lot. 2, 3, 4, 5 or 6 will be treated as a POQ. Any number >6 will be treated as an FOQ. "
                                        results.rInstructionv5.ForeColor = Color.Red
                                    End If
                                Case Is = 6
                                    instret = "Enter the minimum quantity permitted in an order"
                                Case Is >= 7
                                    instret = "Enter the demand (if level 0 item) or scheduled receipts (if level>0)."
                                    cell_input_type = 1
                            End Select
                            If colError <= 6 Then
                                oneOfFew = 4

                            End If
                        Case Is = "LIN", "INT", "MIX"

                            ' For LIN, INT and MIX, column ncols takes type 2, and the last two
                            ' columns are locked in rows 0 and 1. The coefficient columns (up to
                            ' ncols - 2) get the example sentence added. For example, ncols = 5
                            ' makes columns 1–3 coefficients.
                            If colError = ncols Then cell_input_type = 2
                            If colError >= ncols - 1 And rowError <= 1 Then
                                If dropDownCell = 0 Then
                                    instret = "This cell can not be changed."
                                    cell_input_type = 0
                                End If
                            End If
                            If colError <= ncols - 2 Then
                                instret = instret & " For example, if the inequality is x1 + 2x2 <= 3 then enter 1 in the column for x1 and 2 in the column for x2."
                            End If
                            If colError > ncols - 2 Then oneOfFew = 4
                        Case Is = "ASS"
                            ' ASS gives cost text only to cells with row < nrows and column <
                            ' ncols. The last row and the last column keep the generic text.
                            If (colError < ncols And rowError < nrows) Then
                                instret = "Enter the cost of assigning " & vertCellName & " to " & cellName & "."
                            End If
                        Case Is = "PRO"
                            oneOfFew = 4
                            ' PRO: columns 1 and 2 use type 4, column 6 uses type 2 with a time
                            ' text, and columns 10 and up use type 6.
                            If colError >= 10 Then cell_input_type = 6
                            If colError = 1 Or colError = 2 Then cell_input_type = 4
                            Select Case colError
                                Case Is = 6
                                    instret = "Enter the time for " & vertCellName
                                    cell_input_type = 2
                            End Select
                        Case Is = "QUA"
                            ' In QUA submodels 1 to 3, rows 0 and 1 get an input type and rows 2
                            ' and up get texts. Submodel 3 uses type 10 for the sample size and
                            ' the critical value.
                            Select Case submodel
                                Case Is = 1
                                    If rowError = 0 Then cell_input_type = 3
                                    If rowError = 1 Then cell_input_type = 3
                                    If rowError = 2 Then instret = "Enter the probability of a type I error."
                                    If rowError = 3 Then instret = "Enter the probability of a type II error."

                                Case Is = 2
                                    If rowError = 0 Then cell_input_type = 2
                                    If rowError = 1 Then cell_input_type = 2
                                    If rowError = 2 Then instret = "Enter the probability of a type I error."
                                    If rowError = 3 Then instret = "Enter the probability of a type II error."
                                    If rowError = 4 Then instret = "Enter the standard deviation.": cell_input_type = 9
                                Case Is = 3
                                    If rowError = 0 Then cell_input_type = 3
                                    If rowError = 1 Then cell_input_type = 3
                                    If rowError = 2 Then instret = "Enter the sample size, n.": cell_input_type = 10
                                    If rowError = 3 Then instret = "Enter the critical value, c. It must be less than or equal to n.": cell_input_type = 10

                                Case Is = 4
                                    ' QUA submodels 4 and 5 branch on nrows. A single row holds
                                    ' the control lines; more rows hold per-sample data.
                                    Select Case nrows
                                        Case Is = 1
                                            instret = "Enter the center line."
                                            cell_input_type = 3
                                        Case Is > 1
                                            instret = "Enter the number of defective items in " & vertCellName
                                            cell_input_type = 5
                                    End Select

                                Case Is = 5
                                    Select Case nrows
                                        Case Is = 1
                                            If colError = 1 Then
                                                instret = "Enter the center line."
                                                cell_input_type = 2
                                            Else
                                                instret = "Enter the range line."
                                                cell_input_type = 2
                                            End If
                                        Case Is > 1
                                            If minmaxtog = 1 Then
                                                If colError = 1 Then
                                                    instret = "Enter the mean for " & vertCellName
                                                    cell_input_type = 2
                                                Else
                                                    instret = "Enter the range for " & vertCellName
                                                    cell_input_type = 2
                                                End If
                                            Else
                                                instret = "Enter the value for " & cellName & " in " & vertCellName
                                                cell_input_type = 2
                                            End If
                                    End Select

                                Case Is = 6
                                    instret = "Enter the number of defective items in " & vertCellName
                                    ' A single-line If with Else: more than one row gives type 5,
                                    ' one row gives type 9.
                                    If nrows > 1 Then cell_input_type = 5 Else cell_input_type = 9
                            End Select
                        Case Is = "SIM"
                            oneOfFew = 4
                        Case Is = "CAP"
                            oneOfFew = 4
                        Case Is = "LOC"
                            ' LOC submodels 2 and 3 use type 2 for weights in column 1. Columns
                            ' after 1 switch to type 1 and add a note about negative coordinates.
                            Select Case submodel
                                Case Is = 1
                                    cell_input_type = 2
                                    If colError = 1 Then instret = "Enter the weight for " & vertCellName
                                Case Is = 2, 3
                                    oneOfFew = 4
                                    cell_input_type = 2
                                    If colError = 1 Then instret = "Enter the weight for " & vertCellName
                                    If colError > 1 Then
                                        cell_input_type = 1
                                        instret = instret & " If necessary, use negative numbers to distinguish north from south or east from west."
                                    End If
                                Case Is = 4
                                    cell_input_type = 2
                            End Select
                        Case Is = "BAL"
                            oneOfFew = 4
                            If colError = 1 Then
                                cell_input_type = 2
                                ' The time unit in the BAL text is the current contents of column
                                ' 1 of this row, in lower case. Columns 2 and up take type 6.
                                instret = "Enter the length of time that " & vertCellName & " takes (in " & LCase(Problem.Item(1, rowError).Value) & ")"
                            ElseIf colError >= 2 Then
                                cell_input_type = 6
                            End If
                        Case Is = "LAY"
                            ' LAY splits rows by ey with mz = ncols - 1. For example, with ncols =
                            ' 4, ey 0–3 are flows, ey 4–5 are locked, and later rows are
                            ' distances.
                            mz = ncols - 1
                            Select Case ey
                                Case Is <= mz
                                    instret = "Enter the flow from " & vertCellName & " to " & yrname(colError) & "."
                                Case Is = mz + 1, mz + 2
                                    cell_input_type = 0
                                Case Else
                                    ' The distance row's name comes from ycname at ey - nrows / 2
                                    ' - 1. For example, nrows = 10 and ey = 6 gives ycname(0).
                                    instret = "Enter the distance from " & ycname(CInt(ey - nrows / 2 - 1)) & " to " & cellName & "."
                            End Select
                        Case Is = "REL"
                            ' REL submodels up to 3 take probabilities (type 3). Later submodels
                            ' take two of three inputs, with row 0 at type 2 and the rows after it
                            ' at type 3.
                            If submodel <= 3 Then
                                cell_input_type = 3
                                instret = "Enter the probability that " & vertCellName & " in " & cellName & " functions properly"
                            Else
                                instret = "Enter two out of the 3 variables (inputs) and the software will compute the third one"
                                cell_input_type = 2
                                If rowError > 0 Then cell_input_type = 3
                            End If
                        Case Is = "LEA"

                            ' LEA sets the input type by row, and row 4 depends on whether
                            ' submodel is 1.
                            Select Case rowError
                                Case Is = 1
                                    cell_input_type = 5
                                Case Is = 2
                                    cell_input_type = 2
                                Case Is = 3
                                    cell_input_type = 5
                                Case Is = 4
                                    If submodel = 1 Then cell_input_type = 3 Else cell_input_type = 2

                            End Select
                        Case Is = "AGG"

                            ' AGG: type 2 by default, and rows with ey > nrows are locked in
                            ' columns up to 5. Column 7 holds cost settings keyed by ey 1–9.
                            ' Submodel 2 locks some of them, depending on minmaxtog and
                            ' booknumber.
                            cell_input_type = 2
                            oneOfFew = 4
                            If ey > nrows And colError <= 5 Then cell_input_type = 0
                            If colError = 7 Then
                                If submodel = 1 Then
                                    Select Case ey
                                        Case Is = 1
                                            instret = "Enter the regular time cost per unit"
                                        Case Is = 2
                                            instret = "Enter the overtime cost per unit"
                                        Case Is = 3
                                            instret = "Enter the subcontracting cost per unit"
                                        Case Is = 4
                                            instret = "Enter the cost of holding one unit one time period"
                                        Case Is = 5
                                            instret = "Enter the cost of being short one unit one time period"
                                        Case Is = 6
                                            instret = "Enter the cost of increasing REGULAR TIME production from period to period on a cost per unit basis"
                                        Case Is = 7
                                            instret = "Enter the cost of decreasing REGULAR TIME production from period to period on a cost per unit basis"
                                        Case Is = 8
                                            instret = "Enter the initial inventory"
                                        Case Is = 9
                                            instret = "Enter the production in the period prior to the start of this problem."
                                    End Select
                                ElseIf submodel = 2 Then
                                    Select Case ey
                                        Case Is = 1
                                            instret = "Enter the regular time cost per unit"
                                        Case Is = 2
                                            instret = "Enter the overtime cost per unit"
                                        Case Is = 3
                                            instret = "Enter the subcontracting cost per unit"
                                        Case Is = 4
                                            instret = "Enter the cost of holding one unit one time period"
                                        Case Is = 5
                                            If (minmaxtog = 2) Then
                                                instret = "Enter the cost of being short one unit one time period"
                                            Else
                                                instret = "This cell can not be changed"
                                                cell_input_type = 0
                                            End If
                                        Case Is = 6
                                            If (booknumber = 5) Then
                                                instret = "Enter the cost for each unit of regular time capacity that goes unused"
                                            Else
                                                instret = "This cell can not be changed"
                                                cell_input_type = 0
                                            End If
                                        Case Is = 7
                                            instret = "This cell can not be changed"
                                            cell_input_type = 0
                                        Case Is = 8
                                            instret = "Enter the initial inventory"
                                        Case Is = 9
                                            instret = "This cell can not be changed"
                                            cell_input_type = 0
                                    End Select
                                End If
                            End If
                        Case Is = "LOT"
                            oneOfFew = 4
                            cell_input_type = 2
                            ' LOT: column 5 of row 3 uses type 5. The texts for column 5 are keyed
                            ' by ey, not by rowError.
                            If (colError = 5 And rowError = 3) Then cell_input_type = 5
                            If colError = 5 Then
                                Select Case ey
                                    Case Is = 1
                                        instret = "Enter the holding cost per unit"
                                    Case Is = 2
                                        instret = "Enter the setup cost per run/order"
                                    Case Is = 3
                                        instret = "Enter the stockout/shortage cost per unit"
                                    Case Is = 4
                                        instret = "Enter the initial inventory"
                                    Case Is = 5
                                        instret = "Enter the leadtime"
                                End Select
                            End If

                        Case Is = "JOB"
                            oneOfFew = 4
                            cell_input_type = 2
                            ' In JOB, minmaxtog 1 treats the columns as received date, processing
                            ' time and due date, while minmaxtog 2 treats columns 1 and 2 as times
                            ' on two machines.
                            If colError = 1 Then
                                If minmaxtog = 1 Then instret = "Enter the date on which " & vertCellName & " was received."
                                If minmaxtog = 2 Then instret = "Enter the time for " & vertCellName & " on the first machine"
                            ElseIf colError = 2 Then
                                If minmaxtog = 1 Then instret = "Enter the processing time for " & vertCellName
                                If minmaxtog = 2 Then instret = "Enter the time for " & vertCellName & " on the second machine"
                            ElseIf colError = 3 Then
                                If minmaxtog = 1 Then instret = "Enter the due date for " & vertCellName
                            End If
                        Case Is = "NET"
                            oneOfFew = 4
                            ' NET: columns 1 and 2 take node numbers (type 7). The text for column
                            ' 3 depends on the submodel, and submodels above 3 describe flow in
                            ' the reverse direction.
                            If colError = 1 Then
                                instret = "Enter the starting node for this branch"
                                cell_input_type = 7
                            ElseIf colError = 2 Then
                                instret = "Enter the ending node for this branch"
                                cell_input_type = 7
                            ElseIf colError = 3 Then
                                If submodel = 1 Then
                                    instret = "Enter the cost for this branch"
                                    cell_input_type = 2
                                ElseIf submodel = 2 Then
                                    If minmaxtog = 1 Then instret = "Enter the distance for this branch" Else instret = "Enter the distance from the starting node to the ending node"
                                    cell_input_type = 2
                                ElseIf submodel = 3 Then
                                    instret = "Enter the maximum flow along " & vertCellName & " from starting node to ending node"
                                    cell_input_type = 2
                                Else
                                    instret = "Enter the maximum flow along " & vertCellName & " from ending node to starting node"
                                    cell_input_type = 2
                                End If
                            End If
                        Case Is = "GOA"
                            oneOfFew = 4
                            ' In GOA, columns 1 to 4 alternate between weights (type 2) and
                            ' priorities (type 5). Columns past 4 restore full menu access.
                            Select Case colError
                                Case Is = 1
                                    instret = "Enter the weight (penalty) for going over this goal"
                                    cell_input_type = 2
                                Case Is = 2
                                    instret = "Enter the priority for not going over this goal"
                                    cell_input_type = 5
                                Case Is = 3
                                    instret = "Enter the weight (penalty) for being under this goal"
                                    cell_input_type = 2
                                Case Is = 4
                                    instret = "Enter the priority for not going under this goal"
                                    cell_input_type = 5
                                Case Is > 4
                                    oneOfFew = 1
                            End Select
                        Case Is = "GAM"
                            ' The GAM payoff is from the column player to the row player, so a
                            ' negative value means row pays column.
                            instret = "Enter the payoff from the column player to the row player when row uses " & vertCellName & " and column uses " & cellName & ". A negative number means that row pays column"
                        Case Is = "MAR"
                            ' MAR disables all four menu items. Column 1 holds the starting
                            ' values, and the other columns take transition probabilities with
                            ' type 3.
                            oneOfFew = 0
                            If colError = 1 Then
                                instret = "Enter either the probability of starting in " & vertCellName & " or the number of elements that start in " & vertCellName
                                cell_input_type = 2
                            Else
                                instret = "Enter the probability of going from " & vertCellName & " to " & cellName
                                cell_input_type = 3

                            End If
                    End Select
                End If
            End If
            ' FOR submodel 1 with method 2 needs the weight column to stay editable whatever the
            ' column setup is.
            If yext = "FOR" And submodel = 1 And method = 2 Then
                Problem.Columns(4).ReadOnly = False
            End If
            ' semiCol is yext2, except for WAI, which is changed to "WAI0". No case below lists
            ' "WAI0", so for WAI this block does nothing.
            semiCol = yext2

            If yext = "WAI" Then semiCol = "WAI0"
            Select Case semiCol
                Case Is = "BRE1"
                Case Is = "BRE2"
                    ' BRE2 makes the current column writable, then sets it back to read-only for
                    ' column 3 in rows 0–1 and column 2 in row 2.
                    Problem.Columns(colError).ReadOnly = False

                    If rowError <= 1 And colError = 3 Then
                        Problem.Columns(colError).ReadOnly = True
                    End If
                    If rowError = 2 And colError = 2 Then
                        Problem.Columns(colError).ReadOnly = True

                    End If
                Case Is = "MIX0"
                    ' Only cells in column ncols - 1, or with ey = nrows, go on from here. All
                    ' other cells, and any cell with ey below 1, get a writable column and jump to
                    ' ForColEnd, which skips the verify adjustments.
                    If colError <> ncols - 1 And ey <> nrows Then
                        Problem.Columns(colError).ReadOnly = False
                        GoTo ForColEnd
                    ElseIf (ey < 1) Then
                        Problem.Columns(colError).ReadOnly = False

                        GoTo ForColEnd
                    End If
                    ' Below the header, the sign column above row nrows becomes a sign drop-down.
                    ' On row nrows, the coefficient columns become variable-type drop-downs with
                    ' type 11, and the other columns are made writable.
                    If rowError - addtoprow > 0 Then
                        If colError = ncols - 1 And ey < nrows Then
                            instret = "Enter the sign for the constraint."

                            dropDownCell = -1
                            instret = instret & " This is a drop down box. Click on the arrow and then choose the appropriate row."
                            ' Passing -1 shows the drop-down text straight away. The call after
                            ' ForColEnd runs again with the current cell_input_type.
                            set_instruction(instret, -1)
                        ElseIf ey = nrows Then
                            If colError <= ncols - 2 Then
                                instret = "Enter the type of variable"

                                cell_input_type = 11

                                dropDownCell = -1
                                instret = instret & " This is a drop down box. Click on the arrow and then choose the appropriate row."
                                set_instruction(instret, -1)
                            Else
                                Problem.Columns(colError).ReadOnly = False
                            End If
                        End If
                    End If
                Case Is = "LIN0", "INT0", "MIX0", "GOA0"
                    ' For LIN, INT, MIX and GOA, only column ncols - 1 goes on, and it becomes a
                    ' sign drop-down past the header rows. Any other column jumps to ForColEnd.
                    If colError <> ncols - 1 Then GoTo ForColEnd
                    If rowError - addtoprow > 0 Then
                        instret = "Enter the sign for the constraint."

                        dropDownCell = -1
                        instret = instret & " This is a drop down box. Click on the arrow and then choose the appropriate row."
                        set_instruction(instret, -1)
                    End If

                Case Is = "LAY0"
                    ' Each call unfreezes the current column and freezes it again only if it is
                    ' the grid's last column. There, rows where rowError + 1 <= ncols - 1 become
                    ' room drop-downs; for example, ncols = 4 gives rows 0–2.
                    Problem.Columns(colError).Frozen = False
                    If colError = Problem.ColumnCount - 1 Then
                        Problem.Columns(colError).Frozen = True

                        If rowError + 1 <= ncols - 1 Then
                            instret = "Click on arrow to select room names"

                            dropDownCell = -1

                            instret = instret & " This is a drop down box. Click on the arrow and then choose the appropriate row."
                            set_instruction(instret, -1)
                        End If
                    End If
                Case Is = "QUA1"
                    ' From row 2, QUA submodel 1 makes the cell a drop-down with type 11. The
                    ' drop-down note is added after the text chosen above, such as the
                    ' error-probability text.
                    If rowError >= 2 Then
                        oImm = 2
                        If rowError = 3 Then oImm = 3
                        cell_input_type = 11
                        dropDownCell = -1
                        instret = instret & " This is a drop down box. Click on the arrow and then choose the appropriate row."
                        set_instruction(instret, -1)
                    End If
            End Select
            ' Outside verify mode, the current column is unfrozen here, which also undoes the LAY0
            ' freeze. The locked-message check below can then fire only in verify mode or after a
            ' GoTo.
            If Not verify Then
                Problem.Columns(colError).Frozen = False
            Else
                ' Verify mode adjusts the indexes used from here on. WAI and LEA never point at
                ' row 0, INV below submodel 6 checks column 1 instead of column 0, and LIN/INT/MIX
                ' write 1 into column 0 of row 1.
                Select Case yext
                    Case Is = "WAI"
                        If rowError < 1 Then rowError = 1
                    Case Is = "LEA"
                        If rowError < 1 Then rowError = 1
                    Case Is = "INV"
                        If colError = 0 And submodel < 6 Then colError = 1
                    Case Is = "LIN", "INT", "MIX"
                        If colError = 0 And rowError + Val(otheri) = 1 Then
                            Problem.Item(colError, rowError).Value = 1
                        End If
                End Select

                ' The variable-type row in MIX disables all four insert/delete items.
                If yext = "MIX" And ey = nrows Then oneOfFew = 0
            End If
' This label is reached by falling through or by the GoTo jumps in the MIX0 and LIN0 cases.
ForColEnd:
        ' A frozen column locks the cell, unless a drop-down branch has set dropDownCell.
        If Problem.Columns(colError).Frozen = True Then
            If dropDownCell = 0 Then
                instret = "This cell can not be changed."
                cell_input_type = 0
            End If
        End If

        ' This is the last instruction call on every path past the iStartEdit test, so its text
        ' and input type are what remain shown.
        set_instruction(instret, cell_input_type)
        ' These model-wide menu patterns are applied after the per-cell choices, so they replace
        ' whatever the branches set for these models.
        If (yext = "WAI" Or (yext = "INV" And submodel < 6) Or yext = "LEA" Or yext = "LAY") Then oneOfFew = 0
        If yext = "FOR" And submodel = 1 Then oneOfFew = 4
        If yext = "QUA" Then
            If submodel > 3 Then
                oneOfFew = 4
            Else : oneOfFew = 0
            End If
        End If
        If yext = "LAY" Then oneOfFew = 0

        ' The menu items are enabled according to the pattern. A value not listed here leaves the
        ' items as they were.
        Select Case oneOfFew
            Case 0
                insertRow = False
                results.InsertColumnsTSM.Enabled = insertRow
                results.InsertRowsTSM.Enabled = insertRow
                results.DeleteColumnsTSM.Enabled = insertRow
                results.DeleteRowsTSM.Enabled = insertRow
            Case 1
                insertRow = True
                results.InsertColumnsTSM.Enabled = insertRow
                results.InsertRowsTSM.Enabled = insertRow
                results.DeleteColumnsTSM.Enabled = insertRow
                results.DeleteRowsTSM.Enabled = insertRow
            Case 2
                insertRow = True
                results.InsertColumnsTSM.Enabled = insertRow
                results.InsertRowsTSM.Enabled = insertRow

                results.DeleteColumnsTSM.Enabled = insertRow
                results.DeleteRowsTSM.Enabled = False

            Case 3
                insertRow = True
                results.InsertColumnsTSM.Enabled = insertRow
                results.InsertRowsTSM.Enabled = insertRow
                results.DeleteColumnsTSM.Enabled = False
                results.DeleteRowsTSM.Enabled = insertRow
            Case 4
                insertRow = True
                results.InsertColumnsTSM.Enabled = False
                results.InsertRowsTSM.Enabled = insertRow
                results.DeleteColumnsTSM.Enabled = False
                results.DeleteRowsTSM.Enabled = insertRow

        End Select
        ' colOne Or (nrows = 1) is a bitwise Or of -1 or 0 with a Boolean, so it is true for the
        ' header row or for a single-row grid. When addtoprow is positive, this enables Insert
        ' Rows for every model except DEC, replacing the pattern set above.
        If (colOne Or (nrows = 1)) Then
            Select Case addtoprow
                Case Is > 0
                    Select Case yext
                        Case Is = "DEC"
                            results.InsertRowsTSM.Enabled = False
                        Case Else: results.InsertRowsTSM.Enabled = True
                    End Select

            End Select
        End If


        ' Column 0 cells always disable Delete Columns, whatever pattern was applied.
        If rowOne Then
            results.DeleteColumnsTSM.Enabled = False

        End If

    End Sub


End Class
