' Turns the result of the linear-programming solver into the output grid. slvLinOut copies the
' coefficients in a into working arrays on first entry and calls lpsolver. It then shows an
' unbounded or infeasible message, or builds variable values, duals and allowable
' increase/decrease ranges for objective coefficients and right-hand sides before calling
' slvlinoutLoadResults. The loader fills output1.Problem as a Variable/Status/Value list
' (taylorxx), as the full tableau with a solution row and dual column, or, through Bdir, from the
' raw dlp tableau. Both routines share module arrays (a, dlp, varBasic, varDual, xxxx, xdual,
' ivlist) and flags (istep, i_iterate, stepwaspushed, readytoload), so slvLinOut must fill them
' before the loader reads them.
Imports System.Math
Imports System.Windows.Forms.Application

Partial Module solvePOM

    ''' <summary>
    ''' Holds nrows as it stood during first-time initialization; slvLinOut copies it back into
    ''' nrows after lpsolver returns, so the output is sized by the original row count.
    ''' </summary>
    Dim cd

    ''' <summary>
    ''' Any istep other than 2 rebuilds the working arrays before solving; istep = 2 skips that and
    ''' reuses them. The sub leaves early on cancel or in step mode, before nrows is restored and
    ''' before any results are built.
    ''' </summary>
    Public Sub slvLinOut()

        Dim ir, minormax, nt, tpos, i, j, k, jtoi, req, kmq As Integer
        Dim nprob, it1, setup_code, TotalRows, TotalCols, usestepping2, usestepping3 As Integer
        Dim slk_add, usercol_add As Integer
        Dim altpos, ypos, zmr, temp As Single
        Dim h As DataGridView = output1.Problem
        Dim lowerlimit As Single = 0.0001

        '***************************************
        ' First Time Initialization
        '***************************************
        If istep <> 2 Then
            ' istep = -1 marks the first entry, so checkExtraOutput2 runs only then; i_iterate is
            ' reset on every initialization.
            If (istep = -1) Then
                'The initial call to slvLinOut comes from the simplex code where the user
                'is asked to press Continue. We don't go back to that code again unless the user
                'goes back to the first screen to re-enter something.
                i_iterate = 0
                results.checkExtraOutput2()
            End If  'end of istep = -1
            i_iterate = 0 'Since we are at the beginning, start with the first iterate
            h.Visible = False
            '***************************************
            ' Set Coefficients
            '***************************************
            ' If you want to display the entire tableau from a smaller one then
            ' re-define the following variables
            setup_code = 0
            ' Sizes the dlp width and the name and type arrays, e.g. nrows = 3 and ncols = 5 give
            ' 2*3 + 5 + 2 = 13.
            TotalRows = 2 * nrows + ncols + 2
            usestepping2 = nrows + slk_add
            usestepping3 = ncols + usercol_add
            If (setup_code = 1) Then
                ReDim a(usestepping2 + 1, usestepping3 + 2)
                ReDim yrname(usestepping2)
                ReDim ycname(TotalRows + usercol_add)
            End If
            TotalCols = ncols + 2
            ' aalp keeps at least 10 columns even for small problems.
            If TotalCols < 10 Then TotalCols = 10 'make sure extra matrix has at least 10 columns.
            ReDim dlp(nrows, TotalRows) 'since we are going to re-do variables in the tableau
            'there is no need to save the History table, so we can release the memory
            ReDim ycn(TotalRows)
            ReDim ijktype(TotalRows)
            ReDim aalp(nrows, TotalCols)
            ReDim lleg(nrows)
            ReDim bblp(nrows)
            varBasic = Nothing
            varDual = Nothing
            xxxx = Nothing
            xdual = Nothing
            cd = nrows
            ' The last two columns of a hold each row's sign and right-hand side, so only columns
            ' 1 to ncols - 2 are variables. With ncols = 5, columns 1 to 3 are variables, lleg
            ' reads column 4 and bblp reads column 5.
            nc = ncols - 2 : sol_unbounded = 0 : sol_notfeasible = 0
            ' Row 0 is the objective row and is copied together with the constraint rows.
            For i = 0 To nrows
                lleg(i) = a(i, nc + 1) : bblp(i) = a(i, nc + 2)
                For j = 1 To nc
                    aalp(i, j) = a(i, j)
                Next
            Next i
            ir = nrows : bestsofar = 0 : minormax = minmaxtog
        End If
        '***************************************
        ' Solve the problem
        '***************************************
        Dim status As Integer
        ' status decides the branch below (0 solution, 1 unbounded, 2 infeasible); the code after
        ' it reads dlp, varBasic and varDual as the final tableau.
        Call lpsolver(status, nrows, nc)
        ' Lets pending Cancel or Step clicks be handled so the flags checked next are current.
        DoEvents()
        If cancel_was_pushed = True Then Exit Sub
        ' In step mode every grid row is reloaded from the current tableau, or cell (0,0) shows
        ' the failure message, and the sub returns without building the solution.
        If stepwaspushed = True Then
            For i = 0 To output1.Problem.RowCount - 1
                If Not sol_unbounded And Not sol_notfeasible Then
                    lploadgridrow(h, i)
                ElseIf sol_unbounded Then
                    output1.Problem(0, 0).Value = "The solution is unbounded"
                Else
                    output1.Problem(0, 0).Value = "There is no feasible solution"
                End If
            Next
            Exit Sub
        End If
        '***************************************
        ' Restore original nrows
        '***************************************
        nrows = cd
        Select Case status
            Case 1, 2
                ' 1 -Unbounded Solution   2 -Infeasible Solution (no optimal)
                If status = 1 Then sol_unbounded = True
                If status = 2 Then sol_notfeasible = True
                ' A one-cell, read-only grid carries the message.
                ssCreate(h, 1, 1)
                ssSetGridSizes(h, 2, 0, 0)
                ssAllowInput(h, 0)
                If status = 1 Then
                    h(0, 0).Value = "The solution is unbounded"
                ElseIf status = 2 Then
                    h(0, 0).Value = "There is no feasible solution"
                End If
                ' The loader exits at once while readytoload is False.
                readytoload = True
                h.Visible = True
                h.Refresh()
            Case 0
                ' 0 -Solution was found
                '***************************************
                ' Build the object tableau
                '***************************************
                ReDim ivlist(var + 1)
                ReDim xxxx(ncols)
                ReDim xdual(nrows + 1)
                ReDim slacksurp(nrows + 1)
                ReDim irlist(nrows + 1)
                ReDim display1(ncols)
                ReDim display2(nrows)
                ReDim rdisplay1(ncols)
                ReDim rdisplay2(nrows)
                sol_degenerate = 0
                ' Clears the solution row nrows + 1 so nonbasic variables show zero.
                For j = 1 To ncols
                    a(nrows + 1, j) = 0
                Next j
                ' For each basic row, varBasic gives the variable in the basis and dlp(i, var) its
                ' value. Decision variables go to xxxx and the solution row, and a zero value
                ' marks the solution degenerate. Any other index is a slack or surplus, and rowvar
                ' maps it back to its constraint row.
                For i = 1 To ir
                    j = varBasic(i)
                    ivlist(j) = 1
                    If j <= ncols - 2 Then
                        xxxx(j) = CSng(dlp(i, var))
                        If xxxx(j) = 0 Then sol_degenerate = True
                        a(nrows + 1, j) = xxxx(j)
                    Else
                        'search for the slack var
                        For jtoi = 1 To nrows
                            If rowvar(jtoi) = j Then
                                slacksurp(jtoi) = dlp(i, var)
                                irlist(jtoi) = 1
                                Exit For
                            End If
                        Next
                    End If
                    ' The dual for row i is the negated objective-row entry in column varDual(i).
                    ' Columns of type 2 flip its sign.
                    j = varDual(i)
                    xdual(i) = -dlp(0, j)
                    ' For one configured profile and school name, the sign is flipped only when
                    ' minmaxtog and the column type disagree.
                    If LCase(profname) = "jdoe" And LCase(universityName) = "sampleuniversity" Then
                        ' This code was added on 01/08/98
                        ' to change it back so if maximizing a MIN problem the duals are negative.
                        If (minmaxtog = 2) And (ijktype(j) <> 2) Then xdual(i) = -xdual(i)
                        If (minmaxtog = 1) And (ijktype(j) = 2) Then xdual(i) = -xdual(i)
                        ' End of code added 01/08/98
                    Else
                        If ijktype(j) = 2 Then xdual(i) = -xdual(i)
                    End If
                    ' Column ncols + 1 of a is what the loader shows as the Dual column.
                    a(i, (ncols + 1)) = xdual(i)
                Next i
                yrname(nrows + 1) = "Solution"
                ' With minmaxtog = 1 the stored value is negated, e.g. dlp(0, var) = -12 reports
                ' 12.
                If minmaxtog = 1 Then
                    a(nrows + 1, (ncols)) = -dlp(0, var)
                Else
                    a(nrows + 1, (ncols)) = dlp(0, var)
                End If
                solution_value = a(nrows + 1, (ncols))
                multiple_solutions = False
                ' Looks for a nonbasic column of type below 3 whose reduced cost is within 1e-10
                ' of zero and which has a positive entry in some row with a positive right-hand
                ' side. The first such column sets multiple_solutions and ends the search.
                For j = 1 To var - 1
                    If ivlist(j) = 0 And abs(dlp(0, j)) <= 0.0000000001 And ijktype(j) < 3 Then
                        For i = 1 To nrows
                            If dlp(i, j) > 0 And dlp(i, var) > 0 Then
                                multiple_solutions = True
                                Exit For
                            End If
                        Next
                    End If
                    If multiple_solutions = True Then Exit For
                Next
                'Set up the print-out
                nt = 0
                tpos = 0
                nprob = 1
                bestsofar = dlp(0, var)
                If taylorxx = True Then
                    ' The row count reduces to nrows + ncols - 1, one row per variable and per
                    ' constraint plus the objective. E.g. nrows = 3 and ncols = 5 give 7 rows: 3
                    ' variables, 3 slacks, then Z.
                    ssCreate(h, nrows + (ncols - 2) - 1 + 1 + 1, 3)
                    For j = 1 To 2
                        ssColumnforeColor(h, j, solClranswer)
                        ssColumnforeColor(h, j, solClranswer)
                    Next j
                    h.Columns(0).HeaderText = "Variable"
                    h.Columns(1).HeaderText = "Status"
                    h.Columns(2).HeaderText = "Value"
                Else
                    ' nrows + 2 rows hold the objective, the constraints and the solution row.
                    ' ncols + 2 columns hold the name, the ncols columns of a and the dual at
                    ' ncols + 1.
                    ssCreate(h, nrows + 2, ncols + 2)

                    ssColumnforeColor(h, h.ColumnCount - 1, solClranswer)
                    i = Val(h.ColumnCount)
                    ssColumnforeColor(h, h.ColumnCount - 1, solClranswer)
                    ' The last column's header depends on profile and booknumber; booknumber 5
                    ' uses "Shadow Price".
                    ycname(ncols + 1) = "Dual"
                    If LCase(profname) = "jdoe" And LCase(universityName) = "sampleuniversity" Then
                        ycname(ncols + 1) = "Shadow Price"
                    End If
                    If booknumber = 5 Then
                        ycname(ncols + 1) = "Shadow Price"
                    End If
                    For j = 1 To h.ColumnCount - 1
                        h.Columns(j).HeaderText = ycname(j)
                    Next j
                End If 'their method vs. Taylor
                '***************************************
                ' Beginning of the Range Section
                '***************************************
                ReDim lp_var_INcrease(ncols)
                ReDim lp_var_DEcrease(ncols)
                Dim maxI As Single
                Dim maxD As Single
                ' A nonbasic variable is limited on one side by its reduced cost, and 1e30 marks
                ' the other side as unlimited. The direction depends on minormax, e.g. minormax =
                ' 1 and dlp(0, j) = -4 give increase 4 and decrease 1e30.
                For j = 1 To ncols
                    If ivlist(j) = 0 Then
                        If minormax = 1 Then
                            aalp(1, j) = -dlp(0, j)
                            aalp(0, j) = 1.0E+30
                            lp_var_INcrease(j) = -dlp(0, j)
                            lp_var_DEcrease(j) = 1.0E+30
                        Else
                            aalp(0, j) = -dlp(0, j)
                            aalp(1, j) = 1.0E+30
                            lp_var_DEcrease(j) = -dlp(0, j)
                            lp_var_INcrease(j) = 1.0E+30
                        End If
                    End If
                Next j
                '***************************************
                ' Left hand Side A
                '***************************************
                ReDim bblp(nrows)
                ' Each basic decision variable gets a ratio test over the nonbasic columns of type
                ' below 3. Negative entries bound the decrease and positive ones the increase,
                ' each keeping the smallest absolute ratio. E.g. zmr = 6 with ypos = -2 offers 3
                ' for decrease, and ypos = 3 offers 2 for increase.
                For i = 1 To ir
                    j = varBasic(i)
                    If j <= ncols - 2 Then
                        maxI = 1.0E+30
                        maxD = 1.0E+30
                        For req = 1 To var - 1
                            If (ivlist(req) = 0) And (ijktype(req) < 3) Then
                                zmr = -dlp(0, req)
                                ypos = -dlp(i, req)
                                ' With minormax = 2 the entry's sign is flipped, so the two
                                ' directions swap.
                                If (minormax = 2) Then
                                    ypos = -ypos
                                End If
                                Select Case ypos
                                    Case Is < 0
                                        temp = zmr / ypos
                                        If abs(temp) < maxD Then maxD = abs(temp)
                                    Case 0
                                        temp = 1.0E+30
                                    Case Is > 0
                                        temp = zmr / ypos
                                        If abs(temp) < maxI Then maxI = abs(temp)
                                End Select
                            End If
                        Next
                        aalp(0, j) = maxD
                        aalp(1, j) = maxI
                        lp_var_DEcrease(j) = maxD
                        lp_var_INcrease(j) = maxI
                    End If
                Next
                '****************************************************
                ' Right hand Side A Lower and Upper Limits
                '***************************************
                If tpos <> 1 Then
                    tpos = 1
                    ReDim rhsusedlp(nrows)
                    ' For each constraint row, the varDual column is tested against the
                    ' right-hand-side column. The smallest ratios give how far the right-hand side
                    ' can fall (aalp(i, 0)) or rise (bblp(i)) before the basis changes.
                    For i = 1 To ir
                        j = varDual(i)
                        k = varBasic(i)
                        If (j <= 9999999) Then
                            maxI = 1.0E+30
                            maxD = 1.0E+30
                            For kmq = 1 To ir
                                ' rhsusedlp adds a(kmq, k) times the value of basic decision
                                ' variable k, summed over all basic rows, giving how much of each
                                ' constraint the solution uses.
                                If k <= ncols - 2 Then rhsusedlp(kmq) = rhsusedlp(kmq) + a(kmq, k) * dlp(i, var)
                                zmr = -dlp(kmq, var)
                                ypos = -dlp(kmq, j)
                                altpos = ypos
                                ' Type 2 columns flip only the sign that picks the direction; the
                                ' ratio itself uses the unflipped entry, and its absolute value is
                                ' kept.
                                If (ijktype(j) = 2) Then
                                    altpos = -altpos
                                End If
                                Select Case altpos
                                    Case Is < 0
                                        temp = zmr / ypos
                                        If abs(temp) < maxD Then maxD = abs(temp)
                                    Case 0
                                        temp = 1.0E+30
                                    Case Is > 0
                                        temp = zmr / ypos
                                        If abs(temp) < maxI Then maxI = abs(temp)
                                End Select
                            Next
                            aalp(i, 0) = maxD : bblp(i) = maxI
                        End If
                    Next i
                    ' Snaps rounding noise. With a positive right-hand side of 100, a used amount
                    ' of 99.995 differs by 5e-5 relative and becomes 100. For other rows, any
                    ' amount under 1e-4 in size becomes 0.
                    For i = 1 To ir
                        If a(i, ncols) > 0 Then
                            If abs((rhsusedlp(i) - a(i, ncols)) / a(i, ncols)) < lowerlimit Then
                                rhsusedlp(i) = a(i, ncols)
                            End If
                        ElseIf abs(rhsusedlp(i)) < lowerlimit Then
                            rhsusedlp(i) = 0
                        End If
                    Next i
                End If
                '***************************************
                ' Finish Off the Output
                '***************************************
                it1 = nprob
                ' Results are written before the grid is made visible and resized.
                slvlinoutLoadResults()
                output1.Problem.Visible = True
                ssSetGridSizes(h, 1, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Writes the module arrays into output1.Problem row by row in one of three layouts. It exits
    ''' without writing while readytoload is False.
    ''' </summary>
    Public Sub slvlinoutLoadResults()
        'This subroutine duplicates some code in results. It is here so that
        ' loading the problem information can be localized in only a couple of
        ' places instead of throwing it all over the place. As cases change, this
        ' can refer to the old "ingridblank" functions to get a new blank form,
        ' without duplicating a lot of code.
        Dim a_iterate, b_iterate, i, j, myx, coloffset As Integer
        Dim txtval As String
        Dim t As Single

        'Show answers from these cells to the end of the table
        Dim h As DataGridView = output1.Problem
        output1.lblTitle.Text = yptitle & " Solution"
        For i = 0 To h.RowCount - 1
            ' A failing cell assignment is skipped and the loop goes on with the next statement.
            On Error Resume Next
            If readytoload = False Then Exit Sub
            ' i_iterate = -1 sends control to Bdir, which fills the row for the current i from
            ' dlp.
            If i_iterate = -1 Then GoTo Bdir
            If taylorxx = True Then
                a_iterate = i + 1
                If a_iterate <= ncols - 2 Then
                    h(0, i).Value = ycn(a_iterate)
                    If ivlist(a_iterate) = 1 Then
                        h(1, i).Value = "Basic"
                    Else
                        h(1, i).Value = "NONBasic"
                    End If
                    h(2, i).Value = hFrmt(xxxx(a_iterate))
                Else
                    ' Rows after the decision variables map to constraint numbers, e.g. ncols = 5
                    ' and a_iterate = 4 give constraint 1. Any row past nrows becomes the Z row.
                    b_iterate = a_iterate - ncols + 2
                    If b_iterate <= nrows Then
                        h(0, i).Value = yrn(b_iterate)
                        h(2, i).Value = hFrmt(slacksurp(b_iterate))
                        If irlist(b_iterate) = 1 Then
                            h(1, i).Value = "Basic"
                        Else
                            h(1, i).Value = "NONBasic"
                        End If
                    Else
                        h(0, i).Value = "Optimal Value (Z)"
                        If minmaxtog = 1 Then h(2, i).Value = hFrmt(-dlp(0, var)) Else h(2, i).Value = hFrmt(dlp(0, var))
                    End If

                End If
            Else
                a_iterate = i + 1
                ' addtoprow shifts grid rows onto rows of a. Column ncols - 1 holds the sign code
                ' and shows it through signs(), except on the first row.
                h(0, i).Value = yrname((a_iterate - addtoprow))
                For j = 1 To nload
                    h(j, i).Value = hFrmt(a((a_iterate - addtoprow), j))
                    If results.LeadingZeroTSM2.Checked And a((a_iterate - addtoprow), j) = 0 Then
                        h(j, i).Value = " "
                    End If
                    If j = ncols - 1 Then
                        If a_iterate > 1 Then
                            h(j, i).Value = signs(a(a_iterate - addtoprow, j))
                        Else
                            h(j, i).Value = ""
                        End If
                    End If
                    ' For LIN, INT and MIX files, the objective row is blank from column ncols on
                    ' and the solution row is blank from column ncols - 1 on.
                    If ((yext = "LIN" Or yext = "INT" Or yext = "MIX")) And (j >= ncols) And (a_iterate = 1) Then h(j, i).Value = ""
                    If ((yext = "LIN" Or yext = "INT" Or yext = "MIX")) And (j >= ncols - 1) And (a_iterate = nrows + 2) Then h(j, i).Value = ""
                Next j
                ' In step mode only the first row is written.
                If stepwaspushed = True Then
                    Exit Sub
                End If
                ' The last row is overwritten with variable values and, in column ncols, the
                ' objective value using the same minmaxtog sign rule as slvLinOut.
                If a_iterate = nrows + 2 Then
                    h(0, i).Value = "Solution->"
                    ssRowCellForeColor(h, i, 0, solClranswer)
                    For j = 1 To ncols - 2
                        ssRowCellForeColor(h, i, j, solClranswer)
                        txtval = hFrmt(xxxx(j))
                        If Len(txtval) = 0 Then txtval = "0"
                        h(j, i).Value = txtval
                    Next j
                    If minmaxtog = 1 Then
                        txtval = hFrmt(-dlp(0, var))
                    Else
                        txtval = hFrmt(dlp(0, var))
                    End If
                    ssRowCellForeColor(h, i, ncols, solClranswer)
                    h(ncols, i).Value = txtval
                ElseIf a_iterate <> 1 Then
                    txtval = hFrmt(xdual(a_iterate - 1))
                    If Len(txtval) = 0 Then txtval = "0"
                    h(ncols + 1, i).Value = txtval
                End If
            End If
        Next i
        Exit Sub
Bdir:
        ' Taylor keeps two label columns, so variables start at column 3 and the right-hand side
        ' is column 2. Render starts variables at column 2 and puts the right-hand side after them
        ' at var + 1.
        If Taylor Or Render Then
            If Taylor Then
                myx = 2
                coloffset = 2
            End If
            If Render Then
                myx = var + 1
                coloffset = 1
            End If
            a_iterate = i + 1
            Select Case a_iterate
                ' Row nrows + 2 shows cj-zj straight from objective row 0.
                Case Is = nrows + 2
                    h(1, a_iterate).Value = "cj-zj"
                    h(0, a_iterate).Value = ""
                    For j = 1 To var - 1
                        t = dlp(0, j)
                        h(j + coloffset, a_iterate).Value = hFrmt(t)
                    Next j
                ' Row nrows + 1 shows zj as cost minus reduced cost, plus the objective's absolute
                ' value.
                Case Is = nrows + 1
                    h(1, a_iterate).Value = "zj"
                    h(0, a_iterate).Value = ""
                    For j = 1 To var - 1
                        h(j + coloffset, a_iterate).Value = hFrmt(cjs(j) - dlp(0, j))
                    Next j
                    h(myx, a_iterate).Value = hFrmt(abs(CSng(-dlp(0, var))))
                ' Other rows show the basic variable's name and cost, then its tableau row.
                Case Else
                    h(1, a_iterate).Value = ycn(varBasic(a_iterate))
                    h(0, a_iterate).Value = cjs(varBasic(a_iterate))
                    For j = 1 To var - 1
                        t = dlp(a_iterate, j)
                        h(j + coloffset, a_iterate).Value = hFrmt(t)
                    Next j
                    ' After the loop j equals var, so this reads the right-hand-side value.
                    t = dlp(a_iterate, j)
                    h(myx, a_iterate).Value = hFrmt(t)
            End Select

        Else
            ' Without Taylor or Render the rows are a plain dump: basic variable name, Z on row 1,
            ' then columns 1 to var of dlp.
            a_iterate = i + 1
            If a_iterate > h.RowCount Then Exit Sub
            h(0, a_iterate).Value = ycn(varBasic(a_iterate - 1))
            If a_iterate = 1 Then h(0, a_iterate).Value = "Z"
            For j = 1 To var
                t = dlp(a_iterate - addtoprow, j)
                h(j, a_iterate).Value = hFrmt(t)
            Next j
        End If
    End Sub

End Module
