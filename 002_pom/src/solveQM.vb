' Solves five kinds of models and writes each result into the output1.Problem grid. Integer and
' mixed-integer programs use branch and bound over repeated LP relaxations, and Markov chains use
' powers of the transition matrix plus state classification. Networks cover spanning tree,
' shortest path and maximal flow, goal programs use their own preemptive simplex, and two-person
' games are turned into a linear program. Each routine copies its data into module-level working
' arrays (aalp, lleg, bblp, dlp and others), calls a solver (lpsolver, GoalSolver2, MatMults,
' MatInvS), and reads the results back from those same shared arrays. The arrays are shared, so
' each routine ReDims or Erases them before its solver call and reads result rows only after it.
' Grids are built with ssCreate, ssSetGridSizes and ssAllowInput and then filled row by row, with
' cancel_was_pushed checked between long steps in several routines.
Imports pom.ABPOMQM5

Module solveQM
    '   routine to solve integer programming problems
    '
    Sub slvIntOut()
        ' Depth-first branch and bound: each pass through nexti solves the LP relaxation over rows
        ' 0 to njcur. A relaxation whose checked variables are not all whole numbers gets one new
        ' row per level, first variable <= integer part. The upone loop later flips that row to
        ' variable >= integer part + 1, and once both sides are done it drops back one level. The
        ' run ends when levels returns to 0, when the relaxation is unbounded, when iteration
        ' passes maxlevels, or when depth exceeds the bigm spare rows.
        Dim ii As Integer
        Dim ncolsout As Single
        Dim ileg, levels As Integer
        Dim outstrng As String
        Dim forcer() As String
        Dim tempstr As String
        Dim k As Integer
        Dim isnoninteger As Boolean
        Dim j, ivar, njcur, maxlevels, nLpRows, bigm, ncolsdim, branchboundnode, maxmarks As Integer
        Dim report1 As DataGridView = output1.Problem
        isnoninteger = False
        ' value1 caps the number of LP solves (iteration) and sizes every per-iteration array
        ' below, so it must be read before those ReDims.
        maxlevels = CInt(DrawDeclIOV5.value1)
        ' maximum number of constraints there can be
        maxmarks = DrawDeclIOV5.nrows
        ' In a MIX problem the last row of the data holds a per-variable type code (tested later
        ' for 1 and 3) rather than a constraint, so it is left out of the rows copied into the LP.
        If DrawDeclIOV5.yext = "MIX" Then maxmarks = maxmarks - 1
        bestinteger = 0
        ' Starting incumbent: 0 when minmaxtog is 1 and 2.0E+30 when it is 2. The later
        ' comparisons keep a larger value under 1 and a smaller one under 2, so 1 is handled as
        ' maximizing and 2 as minimizing.
        If DrawDeclIOV5.minmaxtog = 2 Then bestinteger = 2.0E+30
        Dim bj As Single
        Dim savedmarks As Integer
        Dim newconstraint As String
        ' tolerance to tell if all integer coefficients are landed
        Dim epsilon As Single = 0.00001
        report1.Visible = False
        iteration = 0
        sol_unbounded = 0
        sol_notfeasible = 0
        sol_intnotfeasible = 0
        ' value2 is the number of spare rows reserved for branch constraints; each level of depth
        ' uses one, so a tree deeper than bigm stops at noroom.
        bigm = CInt(DrawDeclIOV5.value2)

        nLpRows = maxmarks + bigm
        ' The last two columns of each data row are the relation code (nc + 1) and the right-hand
        ' side (nc + 2), so nc counts only the decision variables; ncols = 5 gives 3.
        nc = DrawDeclIOV5.ncols - 2
        'always mimimum of 10 columns
        ncolsdim = nc
        If ncolsdim < 10 Then ncolsdim = 10
        If nc = 2 Then
            capgraph = "Graph of Integer Program"
            If DrawDeclIOV5.yext = "MIX" Then capgraph = "Graph of Mixed Integer Program"
        End If

        ' Row 0 of aalp receives the objective, because the copy loop starts at k = 0. Rows after
        ' the original constraints are filled in later as branch rows, and the column count never
        ' drops below 10.
        ReDim aalp(nLpRows, ncolsdim + 2)

        ReDim lleg(nLpRows)
        ReDim bblp(nLpRows)
        Erase varBasic  ' so earlier solved getting turned off
        Erase varDual ' ok now to turn on in solver subroutine
        Erase xxxx
        Erase xdual
        ' assign initial problem

        For k = 0 To maxmarks
            ' Relation code and right-hand side go to lleg and bblp, while the inner loop also
            ' copies every column, those two included, into aalp.
            lleg(k) = DrawDeclIOV5.a(k, nc + 1)
            bblp(k) = DrawDeclIOV5.a(k, nc + 2)
            For j = 1 To DrawDeclIOV5.ncols
                aalp(k, j) = DrawDeclIOV5.a(k, j)
            Next
        Next

        '   variables declared integer in a mixed problem get an
        '   extra constraint row
        If DrawDeclIOV5.yext = "MIX" Then
            For j = 1 To nc
                ' A type-3 variable gets its own row, variable <= 1 (relation code 1, right side
                ' 1). Type 3 is also in the integrality test below, so the variable ends up 0 or
                ' 1. Each such row raises maxmarks, so savedmarks includes these rows.
                If (DrawDeclIOV5.a(DrawDeclIOV5.nrows, j) = 3) Then
                    maxmarks = maxmarks + 1
                    aalp(maxmarks, j) = 1
                    lleg(maxmarks) = 1
                    bblp(maxmarks) = 1
                End If
            Next
        End If

        ' savedmarks is the row count before any branching. maxmarks is put back to it after every
        ' solve, and njcur, the last row handed to the LP, starts equal to it.
        savedmarks = maxmarks
        '	this is current level of branch bounds
        njcur = maxmarks
        '	see if we have found any feasible integer solution as yet
        bestsofar = 0
        ReDim sol_levels(maxlevels)
        ReDim solutiontype(maxlevels)
        ReDim zvalues(maxlevels)
        ReDim variables(maxlevels, DrawDeclIOV5.ncols)
        ' forcer is indexed by row number and holds the text of the branch constraint in that row;
        ' the upone loop reads it to tell whether a row still has its >= side to try.
        ReDim forcer(maxlevels + maxmarks)
        ReDim constraintlist(maxlevels)

nexti:
        '     	set dimensions for lp solver
        branchboundnode = 2 * njcur + nc + 2

        ReDim dlp(njcur, branchboundnode)
        ReDim ycn(branchboundnode)
        ReDim ijktype(branchboundnode)

        ' iteration counts nodes solved, not depth; levels holds the depth, and both are stored
        ' per node for the report arrays.
        iteration = iteration + 1

        ' first check to see if too many branches
        If iteration > maxlevels Then
            MsgBox("Too many iterations. The maximum number of iterations of" & Str(maxlevels) & " has been reached. Sorry!")
            Exit Sub
        End If
        sol_levels(iteration) = levels

        '	solve relaxation problem of current subset requirements

        Call lpsolver(ii, njcur, nc)

        ' ii now holds lpsolver's status. The Select below treats 1 as unbounded and 2 as
        ' infeasible, groups 3 with 2, and takes any other value as a solved relaxation whose
        ' values sit in dlp.
        outstrng = "  Branch " & Str(iteration) & " (maximum allowed =" & Str(maxlevels) & "); Level = " & Str(levels)
        If (isnoninteger) Then outstrng = outstrng &
                                          " A feasible integer solution has been found with value = " &
                                          Str(bestinteger)
        results.rInstructionv5.Text = outstrng
        Application.DoEvents()
        If (cancel_was_pushed) Then
            Exit Sub
        End If

        '	get out if problem has no feasible solution
        '    or if unbounded
        If (iteration = 1 And ii > 0) Then
            ' Only the first node, the relaxation with no branch rows, can end the run here. Any
            ' nonzero status on that node shows a one-cell grid, with the unbounded or infeasible
            ' flag set to match. At deeper nodes the same statuses just prune that branch.
            If ii = 1 Then sol_unbounded = -1
            If ii = 2 Then sol_notfeasible = -1

            Call ssCreate(report1, 1, 1)
            Call ssSetGridSizes(report1, 3, 0, 0)
            Call ssAllowInput(report1, 0)
            readytoload = True
            report1.Visible = True
            report1.Refresh()
            solution_value = bestinteger
            Exit Sub
        End If
        'restore the number of original constraints
        maxmarks = savedmarks

        ' Statuses 2 and 3 leave the Select without a jump and drop into the infeasible-node
        ' bookkeeping after End Select, which then backtracks through upone. Status 1 skips
        ' backtracking and goes straight to the report.
        Select Case ii

            Case 1
                ' unbounded sol.
                GoTo showresults
            Case 2
                'no feasible sol
            Case 3
                ' happens when any integer solved goes over
                ' number of iterations
            Case Else
                ' store lp solution and value

                ReDim ivlist(var + 1)
                ' For each LP row, varBasic gives the basic column. A basic decision column takes
                ' its value from the right-hand-side column var, and a decision variable that is
                ' not basic stays 0. Duals come from row 0 at the varDual column, with the sign
                ' flipped again when that column's ijktype is 2.
                ReDim xxxx(DrawDeclIOV5.ncols)
                ReDim xdual(njcur)
                For k = 1 To njcur
                    j = varBasic(k)
                    ivlist(j) = 1
                    If (j <= nc) Then xxxx(j) = dlp(k, var)
                    j = varDual(k)
                    xdual(k) = -dlp(0, j)
                    If (ijktype(j) = 2) Then xdual(k) = -xdual(k)
                Next

                ' The absolute value of the objective cell is used, so the incumbent and bound
                ' comparisons below work on magnitudes.
                bestsofar = abs(CSng(dlp(0, var)))
                '	Output result of current solution
                '	then check solution to see if all integer
                zvalues(iteration) = bestsofar
                sol_levels(iteration) = levels

                For j = 1 To nc
                    variables(iteration, j) = xxxx(j)
                Next j
                ' Bound test: a relaxation already worse than the incumbent cannot lead to a
                ' better integer point below it. For example, when maximizing (minmaxtog 1) with
                ' an incumbent of 20, a relaxation value of 18 is marked Suboptimal and
                ' backtracked. A value equal to 20 is not pruned.
                If (DrawDeclIOV5.minmaxtog = 1 And bestsofar < bestinteger) Then GoTo fixles
                If (DrawDeclIOV5.minmaxtog = 2 And bestsofar > bestinteger) Then GoTo fixles
                ' bj nudges a value lying just under a whole number up before Int. 2.99999 gives
                ' Int(3.00009) = 3 and a difference below epsilon, so it is rounded to 3. 2.4
                ' gives Int(2.4001) = 2 and a difference of 0.4, so branching starts on that
                ' variable.
                bj = 0.0001
                For ivar = 1 To nc
                    ' Every variable is checked in an INT problem; in a MIX problem only those
                    ' whose type code is 1 or 3.
                    If (DrawDeclIOV5.yext = "INT") Or
                            (DrawDeclIOV5.yext = "MIX" And
                            (DrawDeclIOV5.a(DrawDeclIOV5.nrows, ivar) = 1 Or
                            DrawDeclIOV5.a(DrawDeclIOV5.nrows, ivar) = 3)) Then
                        ' The first fractional variable in index order becomes the branching
                        ' variable, and ivar keeps its value through the jump to maybranch.
                        If xxxx(ivar) - Int(xxxx(ivar) + bj) > epsilon Then GoTo maybranch
                        xxxx(ivar) = Int(xxxx(ivar) + bj)
                    End If
                Next ivar
                ' Reached only when every checked variable passed the test, so this node is
                ' integer feasible; isnoninteger is the flag that some integer solution exists.
                isnoninteger = True
                solutiontype(iteration) = "INTEGER"

                '		save best integer solution

                If (bestsofar > bestinteger And DrawDeclIOV5.minmaxtog = 1) Or (bestsofar < bestinteger And DrawDeclIOV5.minmaxtog = 2) Then

                    ' A strictly better integer value replaces the incumbent. Its values go into
                    ' row 0 of variables, which the report reads, and into row nrows + 1 of
                    ' DrawDeclIOV5.a, whose last column gets the marker -9876.
                    bestinteger = bestsofar
                    For j = 1 To nc
                        variables(0, j) = xxxx(j)
                        DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, j) = xxxx(j)
                    Next
                    DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols) = -9876
                    zvalues(0) = bestinteger
                End If
                outstrng = "  Branch " & Str(iteration) & " (maximum allowed =" & Str(maxlevels) & "); Level = " & Str(levels)
                If (isnoninteger) Then outstrng = outstrng &
                                                  " A feasible integer solution has been found with value = " &
                                                  Str(bestinteger)
                results.rInstructionv5.Text = outstrng
                Application.DoEvents()
                If (cancel_was_pushed) Then
                    Exit Sub
                End If
                ' An integer node is a leaf, so the search backtracks whether or not it improved
                ' the incumbent.
                GoTo upone
fixles:
                solutiontype(iteration) = "Suboptimal"
                '		then get next node to work on
                GoTo upone
maybranch:
                solutiontype(iteration) = "NONinteger"

                ' Depth grows by one for the new branch row; the duplicate test below can still
                ' send control back up without using it.
                levels = levels + 1

                '       add new constraint
                ileg = 1
                '  ivar is number of the noninteger variable.

                '  if this constraint is already there, go back up
                '  to the next node instead of adding it again
                If njcur > DrawDeclIOV5.nrows - 1 AndAlso (bblp(njcur) = Int(xxxx(ivar)) And lleg(njcur) = ileg And aalp(njcur, ivar) = 1) Then
                    ' If the last LP row is already a branch row stating this same variable <=
                    ' this same integer part, the search backtracks instead of adding that row a
                    ' second time.
                    GoTo upone
                End If

                '       add new constraint
                njcur = maxmarks + levels

                '	is there room to add another constraint ????

                If (njcur > nLpRows) Then GoTo noroom

                '       clear to add an additional constraint
                For j = 1 To nc
                    ' Each level owns row maxmarks + levels, so a row left by an earlier sibling
                    ' at this depth is cleared and overwritten. For example, maxmarks = 3 at level
                    ' 2 uses row 5. A row number past nLpRows has already been sent to noroom.
                    aalp(njcur, j) = 0
                Next

                '	put in constraint: variable <= integer part of its value
                bblp(njcur) = Int(xxxx(ivar))
                lleg(njcur) = ileg
                aalp(njcur, ivar) = 1

                ' The label is the variable name, <= and Str of the bound, which carries a leading
                ' space for nonnegative values, e.g. X1<= 2. upone relies on the < in it to spot
                ' rows whose >= side has not been tried.
                forcer(njcur) = DrawDeclIOV5.ycname(ivar) & "<=" & Str(bblp(njcur))
                constraintlist(iteration) = forcer(njcur)
                ' The LP is solved again with the new row included, since njcur now points at it.
                GoTo nexti
        End Select

        ' Reached for infeasible or stopped relaxations: the node is recorded with marker values
        ' in place of an objective and variable values, then the search backtracks.
        bestsofar = -99999
        zvalues(iteration) = -9876
        sol_levels(iteration) = levels
        solutiontype(iteration) = "Infeasible"
        For j = 1 To nc
            variables(iteration, j) = -99999
        Next j

        '       back up to next level up
upone:
        ' Backtracking: a row whose label still contains < has had only its <= side solved, so it
        ' becomes variable >= bound + 1 and is solved again at the same depth. A row already
        ' flipped has had both sides solved, so that row and one level are dropped and the row
        ' above is examined. When levels reaches 0 the whole tree has been searched.
        Do
            lleg(njcur) = ileg
            tempstr = forcer(njcur)
            k = InStr(tempstr, "<")
            If k > 0 Then
                '   switch the branch to variable >= integer part + 1
                ileg = 3
                lleg(njcur) = 3
                bblp(njcur) = bblp(njcur) + 1
                tempstr = forcer(njcur)
                k = InStr(tempstr, "<")
                ' The label is rebuilt from the text before the <: X1<= 2, with the bound raised
                ' to 3, becomes X1>= 3.
                newconstraint = Left(tempstr, k - 1) & ">=" & Str(bblp(njcur))
                forcer(njcur) = newconstraint
                constraintlist(iteration) = forcer(njcur)
                GoTo nexti
            End If
            njcur = njcur - 1
            levels = levels - 1
        Loop While levels > 0

showresults:
        ' With no integer solution the grid is one cell and sol_intnotfeasible is set. Otherwise
        ' it has nc + 1 rows (one per variable plus the solution value) and 2 columns, or 3 when
        ' MIX adds a Type column.
        If Not isnoninteger Then
            sol_intnotfeasible = -1
            ssCreate(report1, 1, 1)
        Else
            ncolsout = 2
            If DrawDeclIOV5.yext = "MIX" Then ncolsout = 3
            ssCreate(report1, nc + 1, CInt(ncolsout))
        End If
        If isnoninteger Then
            ' This loop runs once, colouring only the last column, which holds the values.
            For j = ncolsout - 1 To ncolsout - 1
                ssColumnforeColor(report1, j, solClranswer)
            Next
            report1.Columns(0).Name = "Variable"
            If DrawDeclIOV5.yext = "MIX" Then
                report1.Columns(1).Name = "Type"
                report1.Columns(2).Name = "Value"
            Else
                report1.Columns(1).Name = "Value"
            End If
        End If
        If Not isnoninteger Then
            ssSetGridSizes(report1, 3, 0, 0)
        Else
            ssSetGridSizes(report1, 0, 0, 0)
        End If
        ssAllowInput(report1, 0)
        readytoload = True
        report1.Visible = True
        report1.Refresh()
        solution_value = bestinteger
        If Not isnoninteger Then Exit Sub
        Dim rownumb As Integer
        ' Rows 0 to nc - 1 show the incumbent values from row 0 of variables. The final row shows
        ' the magnitude of bestinteger, in column 1, or in column 2 for MIX.
        For rownumb = 0 To report1.RowCount - 1
            k = rownumb + 1
            If k <= nc Then
                report1.Item(0, rownumb).Value = ycn(k)
                j = 1
                If DrawDeclIOV5.yext = "MIX" And report1.ColumnCount > 1 Then
                    ' The type label comes from mixedtype, indexed by that variable's code in the
                    ' type row.
                    report1.Item(1, rownumb).Value = mixedtype(CInt(DrawDeclIOV5.a(DrawDeclIOV5.nrows, k)))
                    j = 2
                End If
                report1.Item(j, rownumb).Value = hFrmt(CSng(variables(0, k)))
            Else
                report1.Item(0, rownumb).Value = "Solution value"
                j = 1
                If DrawDeclIOV5.yext = "MIX" Then j = 2
                report1.Item(j, rownumb).Value = hFrmt(abs(CSng(bestinteger)))
            End If
        Next
        Exit Sub

noroom:
        ' Reached only by the jump from maybranch when the new branch row would pass nLpRows; the
        ' run ends without a results grid.
        MsgBox("Too many levels; The maximum depth has exceded the limit. Sorry!""")

    End Sub
    Sub slvMarkout()
        ' Takes the one-step matrix from data columns 2 to ncols and multiplies column 1 in as the
        ' starting vector. It raises the matrix to the requested number of steps, or squares it
        ' repeatedly for the steady state, then classifies states by reachability. When transient
        ' states exist it builds (I - Q) inverse and its product with R from the reordered matrix.
        ' Results go to the grid and to the shared arrays stor, mcorder, mcmatrix, mcb, markfinv
        ' and markfa.
        Dim y() As Double
        Dim nclass, check, j, kclass, jpower, iflag, state1, k, state2, prodc, iter As Integer
        Dim usherstring As String
        Dim nabsorb, kstep As Integer
        Dim report1 As DataGridView = output1.Problem
        Dim norder, xindex As Integer
        Dim x() As Double
        ' Cap on the exponent counter during repeated squaring; once iter reaches 2000 the power
        ' is taken as the steady state.
        Dim kmax As Integer = 2000
        Dim suma, summ As Single
        Dim oldstateonly As Boolean
        Dim tempstr As String
        Dim produc2 As Single
        ' tempmat keeps the one-step matrix for the whole run, Produc holds the current power, and
        ' tempmat2 receives each product.
        Dim tempmat(nrows, nrows) As Double
        Dim tempmat2(nrows, nrows) As Double
        Dim finalmat(,) As Double
        Dim indexi(,) As Integer
        Dim Produc(nrows, nrows) As Double
        ReDim finalmat(nrows, nrows)

        '    ready to solve problem

        ReDim x(nrows)
        ReDim y(nrows)

        If DrawDeclIOV5.value1 > 0 Then
            ' stor keeps a block of nrows + 4 rows per step. Block s starts at xindex = s*(nrows +
            ' 4) + 1, its matrix fills rows xindex + 1 to xindex + nrows, and the next row gets
            ' that step's state vector. With nrows = 3, the starting block uses rows 2 to 4 plus
            ' row 5, and step 1 uses rows 9 to 11 plus row 12.
            ReDim stor(CInt((nrows + 4) * DrawDeclIOV5.value1), nrows)
        End If

        '      create transition matrix

        mark_sum_init = 0
        Dim imat(,), rmat(,) As Double
        Dim rownumb As Integer
        For j = 1 To nrows
            ' mark_sum_init decides the label of the ending row. A starting column summing to
            ' about 1 (0.3 + 0.7) is reported as probabilities, one summing to 150 (100 + 50) as
            ' counts.
            mark_sum_init = mark_sum_init + a(j, 1)
        Next
        xindex = 1
        For j = 1 To nrows
            For k = 1 To ncols - 1
                ' The matrix sits one column to the right in the data, so data column k + 1
                ' becomes matrix column k and state j's self-transition is a(j, j + 1).
                tempmat(j, k) = a(j, k + 1)
                Produc(j, k) = a(j, k + 1)
                ' assign initial transition in stor as well to be output
                If DrawDeclIOV5.value1 > 0 Then stor(xindex + j, k) = tempmat(j, k)
            Next
        Next

        'Compute tempmat*a(j,1)
        If DrawDeclIOV5.value1 > 0 Then
            For k = 1 To nrows
                suma = 0
                For j = 1 To nrows
                    ' Each entry of the state vector is the starting vector times one matrix
                    ' column: the sum over j of a(j, 1) * P(j, k). Because For leaves j at nrows +
                    ' 1, the stor line after the inner loop writes the row just below the matrix
                    ' block.
                    summ = tempmat(j, k) * a(j, 1)
                    suma = suma + summ
                Next
                'assign initial transition times column 1
                'of data to stor as well for output
                If DrawDeclIOV5.value1 > 0 Then stor(xindex + j, k) = suma
            Next
        End If
        '     ready to get transitive solution

        kstep = CInt(DrawDeclIOV5.value1)
        usherstring = Str(kstep)
        ' A step count of 0 means steady state: the label changes and the fixed-step loop is left
        ' after its first pass.
        If kstep = 0 Then
            usherstring = "Steady state"
            kstep = 100
        End If
        iter = 0
found:

        '   get succesive powers of transition matrix
        check = MatMults(tempmat, Produc, tempmat2)

        ' A nonzero result from MatMults stops the run with iflag 40.
        If (check <> 0) Then
            iflag = 40
            Exit Sub
        End If
        iter = iter + 1

        xindex = (iter * (nrows + 4)) + 1

        For j = 1 To nrows
            For k = 1 To nrows
                Produc(j, k) = tempmat2(j, k)
                If DrawDeclIOV5.value1 > 1 Then stor(xindex + j, k) = tempmat2(j, k)
            Next
        Next

        'Compute tempmat2*a(j,1)
        For k = 1 To nrows
            suma = 0
            For j = 1 To nrows
                summ = tempmat2(j, k) * a(j, 1)
                suma = suma + summ
            Next
            If DrawDeclIOV5.value1 > 1 Then stor(xindex + j, k) = suma
        Next

        '   if looking for the steady state go straight to squaring
        If DrawDeclIOV5.value1 = 0 Then
            ' For the steady state the first product is kept and iter restarts at 1, so the
            ' squaring loop doubles from there.
            iter = 1
            GoTo skipdo
        End If
        '   loop until the fixed number of steps is reached

        If (iter < kstep - 1) Then
            ' Passes repeat while iter < kstep - 1. Produc starts as the one-step matrix and each
            ' pass multiplies by it once more, so kstep = 5 stops after iter = 4 with the fifth
            ' power. kstep = 1 still makes one pass, which is why the one-step case is rebuilt
            ' from the data at badmat.
            GoTo found
        End If
        For k = 1 To nrows
            suma = 0
            For j = 1 To nrows
                summ = tempmat2(j, k) * a(j, 1)
                suma = suma + summ
            Next
            ' y is the state after kstep steps: the starting vector times the final power.
            y(k) = suma
        Next

        For j = 1 To nrows
            For k = 1 To nrows
                finalmat(j, k) = tempmat2(j, k)
            Next
        Next
skipdo:
        ' Every case continues into repeated squaring, which doubles iter each time until it
        ' reaches kmax. From iter = 1 that takes 11 squarings (2, 4, ... 2048). The last square
        ' stays in tempmat2 and is not copied back into Produc.
        While True ' square
            '  loop until power of transition matrix is large enough
            check = MatMults(Produc, Produc, tempmat2)
            If (check <> 0) Then
                iflag = 40
                Exit Sub
            End If

            iter = iter * 2
            ' assume the system is in steady state after kmax steps
            If (iter >= kmax) Then Exit While
            ' update approximation to steady state
            For j = 1 To nrows
                For k = 1 To nrows
                    Produc(j, k) = tempmat2(j, k)
                Next
            Next
        End While

        '  get output for state of system after kmax transitions

        For k = 1 To nrows
            ' Once the rows of the power have converged to one vector, diagonal entry k equals
            ' that vector's k-th entry, so the diagonal is reported as the steady-state
            ' probabilities.
            x(k) = tempmat2(k, k)
        Next

        If (DrawDeclIOV5.value1 = 0) Then
            ' copy steady state matrix for output
            For j = 1 To nrows
                For k = 1 To nrows
                    finalmat(j, k) = tempmat2(j, k)
                Next
            Next
        End If
        ' Multiplying the final power by the one-step matrix once more leaves it unchanged if it
        ' has converged. An entry that changes while one of its two values is zero is reported as
        ' a cyclical chain.
        check = MatMults(tempmat2, tempmat, Produc)

        For j = 1 To nrows
            For k = 1 To nrows
                ' check to make sure is NOT cyclical
                If (abs(tempmat2(j, k) - Produc(j, k)) > 0.000001 And tempmat2(j, k) * Produc(j, k) = 0) Then
                    MsgBox("This Markov matrix is cyclical")
                    GoTo badmat
                End If
            Next
        Next

badmat:
        If (DrawDeclIOV5.value1 <= 1) Then
            ' For exactly one step the reported matrix is the data itself, replacing the power
            ' built above. For 0 and 1 steps the ending vector y is then recomputed from finalmat.
            If (DrawDeclIOV5.value1 = 1) Then
                ' one step: the original transition matrix
                For j = 1 To nrows
                    For k = 1 To nrows
                        finalmat(j, k) = a(j, k + 1)
                    Next
                Next
            End If
            'Compute finalmat*a(j,1) = y()

            For k = 1 To nrows
                suma = 0
                For j = 1 To nrows
                    summ = finalmat(j, k) * a(j, 1)
                    suma = suma + summ
                Next
                y(k) = suma
            Next
        End If

        ' Grid layout: nrows matrix rows, one blank row, the ending vector and the steady-state
        ' row, with a name column before the nrows state columns.
        ssCreate(report1, nrows + 3, ncols)
        Call ssSetGridSizes(report1, 0, 0, 0)
        Call ssAllowInput(report1, 0)
        tempstr = Str(DrawDeclIOV5.value1) & " step"
        If DrawDeclIOV5.value1 = 0 Then tempstr = " Steady state"
        report1.Name = yptitle + tempstr + " transition matrix"

        For k = 1 To nrows
            report1.Columns(k).Name = yrname(k)
            ssColumnforeColor(report1, k, solClranswer)
        Next
        readytoload = True
        report1.Visible = True
        report1.Refresh()
        ' classify the states

        ReDim statetypename(3)
        statetypename(1) = "Transient"
        statetypename(2) = "Absorbing"
        statetypename(3) = "Recurrent"

        ReDim indexi(nrows, nrows)
        'make obvious relations
        For j = 1 To nrows
            ' Reachability table holding 0, 1 or -1: 1 on the diagonal, -1 for a positive one-step
            ' transition, 0 otherwise. Any nonzero value means reachable. Only these three values
            ' occur, so the bitwise And below is nonzero exactly when both operands are nonzero.
            indexi(j, j) = 1
            For k = 1 To ncols - 1
                If (a(j, k + 1) > 0) Then
                    indexi(j, k) = -1
                End If
            Next k
        Next
        '  find which states lead to which other states
        jpower = 1
        ' Closure passes: a pair not yet reachable becomes reachable when some intermediate state
        ' links them, and updates made during a pass are used by later pairs in the same pass. The
        ' pass count comes from jpower doubling while it is below nrows - 1; nrows = 5 gives 2
        ' passes.
        Do
            For j = 1 To nrows
                For k = 1 To nrows
                    ' if not implied then see if there is a chain
                    ' leading to it
                    If (indexi(j, k) = 0) Then
                        For prodc = 1 To nrows
                            If ((indexi(j, prodc) And indexi(prodc, k)) <> 0) Then
                                indexi(j, k) = -1
                                Exit For
                            End If
                        Next prodc
                    End If
                Next k
            Next j
            jpower = jpower * 2
        Loop While jpower < nrows - 1

        'Mark the states according to the class they belong
        ReDim [class](nrows)
        ReDim statetype(nrows)
        oldstateonly = False
        For j = 1 To nrows
            For k = 1 To nrows
                ' state leads to a state that does not lead back: transient
                If ((indexi(j, k) And Not (indexi(k, j))) <> 0) Then
                    ' A state that reaches some state that cannot reach it back is transient and
                    ' gets class 999. With values 0, 1 and -1, Not turns -1 into 0, 0 into -1 and
                    ' 1 into -2. The test is therefore nonzero only when j reaches k and k does
                    ' not reach j, and the diagonal always gives 0.
                    [class](j) = 999
                    statetype(j) = 1
                    oldstateonly = True
                    Exit For 'No need to search further
                End If
            Next k
        Next j
        nclass = 0
        '   first find absorbing states.  mark them also
        For j = 1 To nrows
            ' A self-transition of exactly 1 makes an absorbing state with its own class number;
            ' this overwrites a transient mark set above.
            If (a(j, j + 1) = 1) Then
                nclass = nclass + 1
                [class](j) = nclass
                statetype(j) = 2
            End If
        Next j
        ' the remaining states are recurrent states.

        For j = 1 To nrows
            ' Each state still unclassified opens a new recurrent class, and every later state
            ' mutually reachable with it joins that class; states already given a class are
            ' skipped.
            If ([class](j) <> 0) Then GoTo end4
            nclass = nclass + 1
            [class](j) = nclass
            statetype(j) = 3

            For k = j + 1 To nrows

                If (indexi(j, k) And indexi(k, j)) <> 0 Then
                    [class](k) = nclass
                    statetype(k) = 3
                End If
            Next k

end4:
        Next

        '   put the states in class order, transient states last
        ReDim mcorder(nrows)
        ' mcorder lists the states class by class (classes 1 to nclass, in state order) and then
        ' the transient ones. transstart is the position of the first transient state and ntrans
        ' their count. For example, 4 states with states 2 and 4 transient give order 1, 3, 2, 4,
        ' with transstart 3 and ntrans 2.
        ReDim mcmatrix(nrows, nrows)
        norder = 1
        For kclass = 1 To nclass
            For j = 1 To nrows
                If ([class](j) <> kclass) Then GoTo end5
                mcorder(norder) = j
                norder = norder + 1
end5:
            Next
        Next
        transstart = norder
        ntrans = nrows - norder + 1
        'transient states come last
        kclass = 999
        For j = 1 To nrows
            If ([class](j) <> kclass) Then GoTo end6
            mcorder(norder) = j
            norder = norder + 1
end6:
        Next

        ' mcmatrix is the transition matrix with rows and columns permuted into that order, so the
        ' transient block sits in the bottom-right corner.
        For j = 1 To nrows
            For k = 1 To nrows
                state1 = mcorder(j)
                state2 = mcorder(k)
                mcmatrix(j, k) = a(state1, state2 + 1)
            Next k
        Next j
        ' With no transient states there is nothing to invert, and the report is filled directly.
        If ntrans <= 0 Then GoTo nofin
        ReDim mcb(ntrans, ntrans)
        ReDim imat(ntrans, ntrans)
        ReDim markfinv(ntrans, ntrans)
        nabsorb = nrows - ntrans
        ReDim rmat(ntrans, nabsorb)
        For j = 1 To ntrans
            imat(j, j) = 1
            markfinv(j, j) = 1
            For k = 1 To nabsorb
                rmat(j, k) = mcmatrix(j + transstart - 1, k)
            Next
            For k = 1 To ntrans
                mcb(j, k) = mcmatrix(j + transstart - 1, k + transstart - 1)
                imat(j, k) = imat(j, k) - mcb(j, k)
                markfinv(j, k) = imat(j, k)
            Next

        Next

        'get inverse of markfinv and it is overwritten by inverse
        'check if inversion went well
        check = MatInvS(markfinv)
        ' MatInvS works on markfinv in place. A nonzero result stops the run with iflag 30, as
        ' does a failed product of markfinv and rmat into markfa.
        If (check <> 0) Then
            iflag = 30
            Exit Sub
        End If

        ReDim markfa(ntrans, nabsorb)
        check = MatMults(markfinv, rmat, markfa)
        If check <> 0 Then
            iflag = 30
            Exit Sub
        End If
nofin:
        ' Row nrows + 1 is left empty, since its loop has no body; the fill stops as soon as
        ' readytoload is False.
        For rownumb = 0 To report1.RowCount - 1
            If (Not readytoload) Then Exit Sub
            j = rownumb + 1
            Select Case j
                Case Is <= nrows
                    report1.Item(0, rownumb).Value = yrname(j)
                    For k = 1 To nrows
                        produc2 = CSng(finalmat(j, k))
                        report1.Item(k, rownumb).Value = hFrmt(produc2)
                    Next
                Case nrows + 1

                    For k = 1 To nrows
                    Next
                Case nrows + 2
                    ssRowCellForeColor(report1, rownumb, 0, solClranswer)
                    If abs(mark_sum_init - 1) < 0.01 Then
                        report1.Item(0, rownumb).Value = "Ending probability (given initial)"
                    Else
                        report1.Item(0, rownumb).Value = "Ending number (given initial)"
                    End If
                    For k = 1 To nrows
                        produc2 = CSng(y(k))
                        report1.Item(k, rownumb).Value = hFrmt(produc2)
                    Next

                Case nrows + 3
                    ssRowCellForeColor(report1, rownumb, 0, solClranswer)
                    report1.Item(0, rownumb).Value = "Steady State probability"
                    For k = 1 To nrows
                        produc2 = CSng(x(k))
                        report1.Item(k, rownumb).Value = hFrmt(produc2)
                    Next

            End Select
        Next

    End Sub
    Sub slvNetOut()
        ' Runs one of three network models chosen by submodel on arc rows whose first two columns
        ' are node numbers, then fills the shared grid in the loop after End Select. skip(node)
        ' marks every node number used by some arc. In all three models it is the basis for
        ' counting nodes and for checking the start and end nodes.
        Dim ntree, tempx As Integer
        Dim bottle As Object
        Dim arcrow, tracker As Integer
        Dim flow, cost As Object
        Dim current, ti As Integer
        Dim arc(,) As Object
        Dim terminal As Integer
        Dim realcurrentgraph(,), reevalre(,), jnext(,) As Object
        Dim i, branch, dest, t, origin, lastnode, j, ncol, k, powk, minnode, col1, nextnode, npath, iter As Integer
        Dim report1 As DataGridView = output1.Problem
        ReDim routex(1, 1)
        ReDim reevalre(maxnode, maxnode)
        ReDim realcurrentgraph(maxnode, maxnode)
        ReDim arc(maxnode, maxnode)
        ReDim jnext(maxnode, maxnode)
        Dim startnode As Integer
        Dim cap As Object
        Dim arrow As String
        Dim arccost, yy, can, xx As Object
        Dim messge As String
        Dim vincset() As Object
        Dim skip(), crset(), ttt(), patharc(), arcused(), visited() As Integer
        Dim pathnode() As Object
        Dim kflow, kroute, rownumb As Integer

        'submodel=1 spanning tree
        'submodel=2 shortest path
        'submodel=3 maximal flow

        Select Case submodel
            Case 1
                '    spanning tree algorithm
                maxnode = 0
                ' Node numbers can be sparse, so arrays are sized by the largest node number
                ' rather than by the node count.
                For i = 1 To nrows
                    If (a(i, 1) > maxnode) Then maxnode = CInt(a(i, 1))
                    If (a(i, 2) > maxnode) Then maxnode = CInt(a(i, 2))
                Next
                ReDim crset(maxnode)
                ReDim skip(maxnode)
                ReDim vincset(nrows)
                ReDim branchused(nrows)
                ' Spanning-tree grid: one row per arc plus a Total row, with Include and Cost in
                ' columns 4 and 5. Their names are written into the shared ycname array before the
                ' header loop.
                Call ssCreate(report1, nrows + 1, ncols + 3)
                report1.Name = "Network results"
                report1.Visible = True
                Call ssSetGridSizes(report1, 0, 0, 0)
                Call ssAllowInput(report1, 0)
                For j = 4 To 5
                    Call ssColumnforeColor(report1, j, solClranswer)
                Next j

                ycname(4) = "Include"
                ycname(5) = "Cost"
                For j = 0 To 5
                    report1.Columns(j).Name = ycname(j)
                Next j

                ' crset(node) = -1 when the node is in the current spanning tree
                ' set orginal spanning tree to empty set
                ReDim skip(maxnode)
                ReDim crset(maxnode)
                For i = 0 To maxnode
                    skip(i) = 0
                    crset(i) = 0
                Next
                ' mark the origin and destination nodes in skip()
                For i = 1 To nrows
                    k = CInt(a(i, 1))
                    skip(k) = -1
                    k = CInt(a(i, 2))
                    skip(k) = -1
                Next
                ' count the nodes
                numNodes = 0
                For i = 0 To maxnode
                    If (skip(i) = -1) Then numNodes = numNodes + 1
                Next
                ReDim order(numNodes, 5)
                '     if bad start node then use the largest node number
                ti = CInt(DrawDeclIOV5.value1)
                ' A start node that appears in no arc is replaced by the largest node number.
                If (skip(ti) = 0) Then
                    ti = maxnode
                End If

                '   put start node in spanning tree (crset)
                crset(ti) = -1
                totalcost = 0

                'get best connecting edge
find_min:
                ' Each pass picks the cheapest unused arc with exactly one end already in the
                ' tree, taking the first one found on equal costs. It adds the other end, and
                ' repeats until every used node is in the tree. For example, with tree {1}, arcs
                ' 1-2 cost 4 and 1-3 cost 2 pick 1-3; the next pass then compares 1-2 with the
                ' arcs leaving 3.
                can = 1.0E+30
                multiple_solutions = False
                For branch = 1 To nrows

                    'if branchused(branch)=0 then branch has not been added
                    If (branchused(branch) = 0) Then
                        origin = CInt(a(branch, 1))
                        dest = CInt(a(branch, 2))
                        cost = a(branch, 3)
                        '     see if branch connects a node already in spanning tree
                        '     to a node not in spanning tree
                        If (crset(origin) = -1 And crset(dest) = 0) Then
                            '      does it pass new minimizing arc test
                            If (cost < can) Then
                                tempx = branch
                                can = cost
                            End If
                        Else
                            If (crset(dest) = -1 And crset(origin) = 0) Then
                                '      does it pass new minimizing arc test
                                If (cost < can) Then
                                    tempx = branch
                                    can = cost
                                End If
                            End If
                        End If
                    End If

                Next branch
                ' Row ntree of order records the arc added in this pass and the running total cost
                ' after it.
                ntree = ntree + 1
                '       mark branch as used
                branch = tempx
                origin = CInt(a(branch, 1))
                dest = CInt(a(branch, 2))
                cost = a(branch, 3)
                crset(dest) = -1
                crset(origin) = -1
                branchused(branch) = -1
                totalcost = totalcost + cost
                '     put current branch added into result array
                order(ntree, 1) = branch
                order(ntree, 2) = totalcost
                '     if all nodes in spanning tree then we are done
                For i = 1 To maxnode
                    ' Any used node still outside the tree sends control back for another arc.
                    If (skip(i) = -1 And crset(i) = 0) Then GoTo find_min
                Next

                ' Tie check: xx(node) is the cheapest cost of any arc touching that node. An arc
                ' left out of the tree that costs exactly that minimum at one of its ends sets
                ' multiple_solutions. For example, if node 3's two cheapest arcs both cost 4 and
                ' only one was used, the flag is set.
                xx = New Object(maxnode) {}
                yy = New Object(maxnode) {}

                '     cheapest branch touching each node
                For i = 1 To maxnode
                    xx(i) = 2.0E+30
                Next i

                For branch = 1 To nrows
                    i = CInt(a(branch, 1))
                    j = CInt(a(branch, 2))
                    arccost = a(branch, 3)
                    If (arccost < xx(i)) Then xx(i) = arccost
                    If (arccost < xx(j)) Then xx(j) = arccost
                Next

                ' an unused branch as cheap as the cheapest at a node means ties
                For branch = 1 To nrows
                    ' branchused holds 0 or -1, so Not gives -1, which is nonzero, exactly for
                    ' arcs not in the tree.
                    If (Not branchused(branch)) <> 0 Then
                        i = CInt(a(branch, 1))
                        j = CInt(a(branch, 2))
                        arccost = a(branch, 3)
                        If (arccost = xx(i)) Then
                            multiple_solutions = True
                            Exit For
                        End If
                        If (arccost = xx(j)) Then
                            multiple_solutions = True
                            Exit For
                        End If
                    End If
                Next branch
                report1.Refresh()
            Case 2

                '    shortest path algorithm

                maxnode = 0
                For i = 1 To nrows
                    If (a(i, 1) > maxnode) Then maxnode = CInt(a(i, 1))
                    If (a(i, 2) > maxnode) Then maxnode = CInt(a(i, 2))
                Next

                ' distance starts at 1.0E+30 where there is no direct arc and at 0 on the
                ' diagonal. arc(i, j) holds the first node to visit on the best known route from i
                ' to j, which for a direct arc is j itself.
                ReDim distance(maxnode, maxnode)
                ReDim arc(maxnode, maxnode)
                For i = 0 To maxnode
                    For j = 0 To maxnode
                        distance(i, j) = 1.0E+30
                    Next
                Next

                For i = 0 To maxnode
                    distance(i, i) = 0
                Next
                For branch = 1 To nrows
                    i = CInt(a(branch, 1))
                    j = CInt(a(branch, 2))
                    ' A zero or negative arc value is stored as 0.0000000001 in the given
                    ' direction, so it still counts as a present arc, below 1.0E+30.
                    If a(branch, 3) > 0 Then
                        distance(i, j) = a(branch, 3)
                    Else
                        distance(i, j) = 0.0000000001
                    End If
                    arc(i, j) = j
                    ' minmaxtog 1 makes arcs two-way by adding the reverse entry; with 2 they stay
                    ' one-way, which the no-path message later refers to.
                    If DrawDeclIOV5.minmaxtog = 1 Then
                        distance(j, i) = a(branch, 3)
                        arc(j, i) = i
                    End If
                Next
                ReDim skip(maxnode)
                ReDim ttt(maxnode)
                For i = 0 To maxnode
                    skip(i) = 0
                    ttt(i) = 0
                Next

                For i = 1 To nrows
                    k = CInt(a(i, 1))
                    skip(k) = -1
                    k = CInt(a(i, 2))
                    skip(k) = -1
                Next i
                numNodes = 0
                For i = 0 To maxnode
                    If (skip(i) = -1) Then numNodes = numNodes + 1
                Next
                numNodes = 0
                For i = 0 To maxnode
                    If (skip(i) = -1) Then numNodes = numNodes + 1
                Next
                'first find smallest power of 2
                'not less than the number of nodes
                powk = 1
                ' Smallest power of 2 that is at least numNodes, used only for the progress text.
                ' 6 nodes give powk 3 and then 8, so progress shows 1/8, 2/8 and 4/8.
                Do While 2 ^ powk < numNodes
                    powk = powk + 1
                Loop
                powk = CInt(2 ^ powk)
                iter = 1

nextMinPlus:

                Application.DoEvents()
                If (cancel_was_pushed) Then
                    Exit Sub
                End If

                set_instruction(Str(iter / powk) & " done", -1)
                ' Each pass tries every intermediate k for every pair of used nodes, updating in
                ' place, and the first hop follows the route through k. For example, distance(1,
                ' 3) = 10 with distance(1, 2) = 4 and distance(2, 3) = 3 becomes 7, and arc(1, 3)
                ' = arc(1, 2). Passes repeat while iter, doubled each time, stays below numNodes,
                ' so 6 nodes give 3 passes.
                For i = 0 To maxnode
                    If (skip(i) <> 0) Then
                        For j = 0 To maxnode
                            If skip(j) <> 0 AndAlso i <> j Then
                                bottle = distance(i, j)
                                For k = 1 To maxnode
                                    If (distance(i, k) + distance(k, j) < distance(i, j)) Then
                                        distance(i, j) = distance(i, k) + distance(k, j)
                                        arc(i, j) = arc(i, k)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
                iter = iter * 2
                If (iter < numNodes) Then
                    GoTo nextMinPlus
                End If
                ' A start node above maxnode, or one used by no arc, is replaced by the smallest
                ' used node number, and that choice is written to scrollTexts1. Not on skip gives
                ' -1 for an unused node (0) and 0 for a used one (-1).
                startnode = CInt(DrawDeclIOV5.value1)

                ' skip is only 0 or -1, so this test is true for a start node above maxnode or one
                ' that appears in no arc.
                If startnode > maxnode OrElse (Not skip(startnode)) <> 0 Then
                    ' start node not in network: use the first node
                    For i = 0 To maxnode
                        If (skip(i) <> 0) Then GoTo nextxyz
                    Next
                    MsgBox("There are no nodes. Something is terribly wrong!!")
nextxyz:
                    startnode = i
                    results.scrollTexts1.Text = Str(i)
                End If
                ' An end node above maxnode, or one used by no arc, is replaced by the largest
                ' used node number and written to scrollTexts2; a used end node jumps straight to
                ' fixt.
                terminal = CInt(DrawDeclIOV5.value2)
                If (terminal > maxnode) Then
                    For i = maxnode To 0 Step -1
                        If (skip(i) <> 0) Then GoTo nextxx
                    Next i

                    MsgBox("There are no nodes. Something is terribly wrong!!")
                End If
                If (Not skip(terminal)) = 0 Then GoTo fixt

                For i = maxnode To 0 Step -1
                    If (skip(i) <> 0) Then GoTo nextxx
                Next

                MsgBox("There are no nodes. Something is terribly wrong!!")
nextxx:
                terminal = i
                results.scrollTexts2.Text = Str(i)
fixt:
                ' When both boxes hold positive numbers, their values replace the start and end
                ' nodes chosen above.
                If (Val(results.scrollTexts1.Text) > 0 And Val(results.scrollTexts2.Text) > 0) Then
                    startnode = CInt(Val(results.scrollTexts1.Text))
                    terminal = CInt(Val(results.scrollTexts2.Text))
                End If
                ReDim routex(numNodes, 5)

                '   now that we have shortest paths to every node we use these
                '    to get the very best path
                col1 = 1
                current = startnode
                cumcost = 0

nextBranch:
                ' The route is read by following first hops: from the current node go to
                ' arc(current, terminal) and find the data row for that hop, or its reverse in the
                ' two-way case. That row is added to routex with the running cost, and the walk
                ' restarts from the new node until terminal is reached. For example, arc(1, 5) =
                ' 2, arc(2, 5) = 4 and arc(4, 5) = 5 give three rows: 1-2, 2-4 and 4-5.
                nextnode = CInt(arc(current, terminal))
                tracker = 0
                For i = 1 To nrows
                    If (DrawDeclIOV5.a(i, 1) = current And DrawDeclIOV5.a(i, 2) = nextnode) Then
                        tracker = 1
                    End If
                    ' tracker 2 marks a hop matched as the reverse of a data row, which is allowed
                    ' only when arcs are two-way.
                    If (DrawDeclIOV5.minmaxtog = 1 And DrawDeclIOV5.a(i, 1) = nextnode And DrawDeclIOV5.a(i, 2) = current) Then
                        tracker = 2
                    End If
                    If (tracker > 0) Then
                        '    branch is good, use it in current routex() shortest path output
                        routex(col1, 1) = i
                        routex(col1, 2) = current
                        routex(col1, 3) = nextnode
                        routex(col1, 4) = DrawDeclIOV5.a(i, 3)
                        cumcost = cumcost + DrawDeclIOV5.a(i, 3)
                        routex(col1, 5) = cumcost
                        '           if current connected node = destination then we are done
                        If (nextnode = terminal) Then
                            Exit For
                        End If
                        col1 = col1 + 1
                        current = nextnode
                        GoTo nextBranch
                    End If
                Next
                report1.Visible = True
                num_branches = col1

                ' col1 is the number of hops recorded, so the grid has one row per hop.
                Call ssCreate(report1, col1, 5)
                report1.Visible = True
                Call ssSetGridSizes(report1, 0, 0, 0)
                Call ssAllowInput(report1, 0)
                report1.Columns(0).Name = "Total distance = " & Str(cumcost)
                ycname(4) = "Cumulative Distance"
                For j = 1 To 4
                    report1.Columns(j).Name = ycname(j)
                Next
                report1.Visible = True
                If (distance(startnode, terminal) < 1.0E+30) Then
                    report1.Columns(0).Name = "Total distance =" & Str(distance(startnode, terminal))
                    report1.Columns(0).Name = "Total distance = " & Str(cumcost)

                Else

                    If (DrawDeclIOV5.minmaxtog = 2) Then
                        MsgBox("There is no path from the origin (node" & Str(DrawDeclIOV5.value1) &
                               ") to the destination (node " & Str(DrawDeclIOV5.value2) &
                               "). Are you sure that this network is supposed to be directed as you have indicated rather than UNdirected?")
                    End If
                    report1.Columns(0).Name = "NO PATH EXISTS"
                End If
                If (multiple_solutions) Then
                    report1.Name = report1.Name & "NOTE: The solution is not unique"
                End If
                report1.Refresh()
                ' rn and distance2 hold the all-pairs distances for used nodes only, renumbered 1
                ' to numNodes in increasing node order; used nodes 2, 5 and 7 become rows and
                ' columns 1, 2 and 3.
                ReDim rn(numNodes)
                ReDim distance2(numNodes, numNodes)
                ncol = 1
                For j = 1 To maxnode
                    If (skip(j) = -1) Then
                        rn(ncol) = Str(j)
                        ncol = ncol + 1
                    End If
                Next j
                t = 1
                For i = 1 To maxnode
                    If (skip(i) = -1) Then
                        ncol = 1
                        For j = 1 To maxnode
                            If (skip(j) = -1) Then
                                distance2(t, ncol) = distance(i, j)
                                ncol = ncol + 1
                            End If
                        Next j
                        t = t + 1
                    End If
                Next i

            Case 3

                ' submodel - MAX FLOW

                set_instruction("Please be patient", -1)
                ' atempnet is the working copy of the arcs. Columns 1 and 2 are the end nodes,
                ' column 3 is the remaining capacity from the first node to the second, and column
                ' 4 the remaining capacity back. Columns 5 and 6 hold the flow pushed forward and
                ' backward and start at 0.
                ReDim atempnet(nrows, 6)
                For i = 1 To nrows
                    For j = 1 To 4
                        atempnet(i, j) = a(i, j)
                    Next
                Next

                maxnode = 0

                For i = 1 To nrows
                    If (a(i, 1) > maxnode) Then maxnode = CInt(a(i, 1))
                    If (a(i, 2) > maxnode) Then maxnode = CInt(a(i, 2))
                Next
                ' find smallest node number
                minnode = 32000

                ' minnode is the smallest node number used and is the lower bound of the node
                ' loops in the bottleneck passes.
                For i = 1 To nrows
                    If (a(i, 1) < minnode) Then minnode = CInt(a(i, 1))
                    If (a(i, 2) < minnode) Then minnode = CInt(a(i, 2))
                Next

                ReDim skip(maxnode)
                ReDim visited(maxnode)

                For i = 0 To maxnode
                    skip(i) = 0
                    visited(i) = 0
                Next

                For i = 1 To nrows
                    k = CInt(a(i, 1))
                    skip(k) = -1
                    k = CInt(a(i, 2))
                    skip(k) = -1
                Next
                ' count the number of nodes

                numNodes = 0

                For i = 0 To maxnode
                    If (skip(i) = -1) Then numNodes = numNodes + 1
                Next

                cumflow = 0
                netiteration = 0
                ReDim routelist(numNodes)
                ReDim routevalue(numNodes, 2)

                '       if bad start node then use the first node
                startnode = CInt(DrawDeclIOV5.value1)
                ' Start and end nodes are checked and replaced the same way as in the
                ' shortest-path case.
                If startnode > maxnode OrElse (Not skip(startnode)) <> 0 Then
                    For i = 0 To maxnode
                        If (skip(i) <> 0) Then GoTo errof
                    Next
                    MsgBox("There are no nodes. Something is terribly wrong!!")
errof:
                    startnode = i
                    results.scrollTexts1.Text = Str(i)
                End If
                terminal = CInt(DrawDeclIOV5.value2)
                If (terminal > maxnode) Then
                    For i = maxnode To 0 Step -1
                        If (skip(i) <> 0) Then GoTo gotend
                    Next
                    MsgBox("There are no nodes. Something is terribly wrong!!")
                End If
                If (Not skip(terminal)) = 0 Then GoTo finfix

                For i = maxnode To 0 Step -1
                    If (skip(i) <> 0) Then GoTo gotend
                Next
                MsgBox("There are no nodes. Something is terribly wrong!!")
gotend:
                terminal = i
                results.scrollTexts2.Text = Str(i)

finfix:

                If (Val(results.scrollTexts1.Text) > 0 And Val(results.scrollTexts2.Text) > 0) Then
                    startnode = CInt(Val(results.scrollTexts1.Text))
                    terminal = CInt(Val(results.scrollTexts2.Text))
                End If

                cumflow = 0

nextrout:
                ' Each round rebuilds the residual graph from atempnet and finds the widest route
                ' capacity from start to end. It then traces a path that has at least that
                ' capacity on every arc and pushes flow along it. Rounds stop when the widest
                ' capacity is 0 or no such path can be traced.
                netiteration = netiteration + 1
                iter = 1
                ReDim realcurrentgraph(maxnode, maxnode)
                ReDim arc(maxnode, maxnode)
                ReDim jnext(maxnode, maxnode)

                ' get the current capacity of each arc
                For branch = 1 To nrows
                    ' Both directions of an arc row go into the capacity matrix, column 3 from the
                    ' first node to the second and column 4 back; a positive capacity also seeds
                    ' arc with the direct hop.
                    i = CInt(atempnet(branch, 1))
                    j = CInt(atempnet(branch, 2))
                    realcurrentgraph(i, j) = atempnet(branch, 3)
                    If (realcurrentgraph(i, j) > 0) Then arc(i, j) = j
                    realcurrentgraph(j, i) = atempnet(branch, 4)
                    If (realcurrentgraph(j, i) > 0) Then arc(j, i) = i
                Next

bottleloop:
                ReDim reevalre(maxnode, maxnode)

                For i = 1 To maxnode
                    For j = 1 To maxnode
                        reevalre(i, j) = realcurrentgraph(i, j)
                    Next
                Next

                ' find the bottleneck capacity between all connected nodes
                For i = minnode To maxnode
                    If (skip(i) <> 0) Then
                        For j = minnode To maxnode
                            If skip(j) <> 0 AndAlso i <> j Then
                                '       set bottleneck between origin and current
                                bottle = realcurrentgraph(i, j)

                                For k = minnode To maxnode
                                    ' Bottleneck relaxation: going through k helps only when both
                                    ' legs exceed the current value, and the new value is the
                                    ' smaller leg. For example, a current 2 with legs 6 and 4
                                    ' becomes 4. Values are read from realcurrentgraph and written
                                    ' to reevalre, which is copied back only after the whole pass.
                                    ' The pass repeats numNodes - 1 times.
                                    If (realcurrentgraph(i, k) > bottle And realcurrentgraph(k, j) > bottle) Then
                                        bottle = realcurrentgraph(i, k)
                                        If (realcurrentgraph(k, j) < bottle) Then
                                            bottle = realcurrentgraph(k, j)
                                        End If
                                        reevalre(i, j) = bottle
                                        arc(i, j) = arc(i, k)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

                For i = 1 To maxnode
                    For j = 1 To maxnode
                        realcurrentgraph(i, j) = reevalre(i, j)
                    Next j
                Next i

                iter = iter + 1
                If (iter < numNodes) Then GoTo bottleloop

                ReDim pathnode(maxnode)
                ReDim patharc(maxnode)
                ReDim arcused(nrows)
                ReDim visited(maxnode)

                ' best bottleneck capacity from origin to destination
                bottle = realcurrentgraph(startnode, terminal)

                ' no more flow can be sent
                If (bottle = 0) Then GoTo findir
                ' bottle is now the largest capacity that a single route from start to end can
                ' carry; 0 means no more flow fits.
                current = startnode
                npath = 1
                visited(current) = -1
                pathnode(1) = startnode

                ' trace a path with enough capacity from origin to destination
pathsearch:
                ' Depth-first search for a path whose arcs all keep at least bottle capacity. A
                ' forward step uses column 3 of an arc leaving the current node, and a backward
                ' step uses column 4 of an arc entering it. Each arc and each node is used at most
                ' once. On a dead end the last node is dropped and the scan resumes after the arc
                ' that reached it; when the path shrinks to nothing, the flow is final.
                If (current <> terminal) Then
                    origin = 1
                    Do
                        For i = origin To nrows
                            If (Not arcused(i)) <> 0 Then
                                ' forward arc leaving the current node
                                If (atempnet(i, 1) = current And atempnet(i, 3) >= bottle And Not visited(CInt(a(i, 2)))) Then
                                    npath = npath + 1
                                    current = CInt(atempnet(i, 2))
                                    pathnode(npath) = current
                                    patharc(npath) = i
                                    arcused(i) = -1
                                    visited(current) = -1
                                    GoTo pathsearch
                                End If
                                ' backward arc entering the current node
                                If (atempnet(i, 2) = current And atempnet(i, 4) >= bottle And Not visited(CInt(a(i, 1)))) Then
                                    npath = npath + 1
                                    current = CInt(atempnet(i, 1))
                                    pathnode(npath) = current
                                    ' a negative arc number marks a backward arc
                                    patharc(npath) = 0 - i
                                    arcused(i) = -1
                                    visited(current) = -1
                                    GoTo pathsearch
                                End If
                            End If
                        Next
                        ' dead end: step back and try the next arc
                        origin = CInt(abs(patharc(npath)) + 1)
                        lastnode = CInt(pathnode(npath))
                        npath = npath - 1
                        current = CInt(pathnode(npath))
                    Loop While (npath <> 0)
                    GoTo findir
                End If

                routelist(netiteration) = ""

                ' the flow on the path is the smallest capacity along it
                flow = 2.0E+30
                ' The pushed flow is the smallest remaining capacity along the path, taken from
                ' column 3 for forward steps and column 4 for backward ones; capacities 4, 7 and 2
                ' give 2.
                For kflow = 2 To npath
                    i = patharc(kflow)
                    If (i > 0) Then
                        cap = atempnet(i, 3)
                    Else
                        cap = atempnet(0 - i, 4)
                    End If
                    If (cap < flow) Then flow = cap
                Next

                routevalue(netiteration, 1) = flow
                cumflow = cumflow + flow
                routevalue(netiteration, 2) = cumflow

                messge = "INTERMEDIATE RESULT - Cumulative flow = " & Str(cumflow) & " ... still computing"
                set_instruction(messge, -1)

                ' record the route and update the capacities along it
                For kroute = 1 To npath
                    ' The route text joins the node numbers with ->, each number in Str form with
                    ' its leading space.
                    nextnode = CInt(pathnode(kroute))
                    arrow = "->"
                    If (Len(routelist(netiteration)) = 0) Then
                        arrow = ""
                    End If
                    routelist(netiteration) = routelist(netiteration) & arrow & Str(nextnode)

                    If (kroute > 1) Then
                        ' A forward step moves capacity from column 3 to column 4 and adds the
                        ' flow to column 5: flow 3 on an arc with 8 forward and 0 back leaves 5
                        ' and 3. A backward step negates the index back to the arc row, moves
                        ' capacity from column 4 to column 3, and adds the flow to column 6.
                        i = patharc(kroute)
                        If (i > 0) Then
                            ' forward arc
                            atempnet(i, 3) = atempnet(i, 3) - flow
                            atempnet(i, 4) = atempnet(i, 4) + flow
                            ' net flow
                            atempnet(i, 5) = atempnet(i, 5) + flow
                        Else
                            ' backward arc
                            i = -i
                            atempnet(i, 4) = atempnet(i, 4) - flow
                            atempnet(i, 3) = atempnet(i, 3) + flow
                            ' the excess flow on backward arcs
                            atempnet(i, 6) = atempnet(i, 6) + flow
                        End If
                    End If
                Next
                GoTo nextrout

findir:
                ' Max-flow grid: a total row 0 and one row per arc, with the data columns followed
                ' by a Flow column.
                ssCreate(report1, nrows + 1, ncols + 2)
                ssSetGridSizes(report1, 0, 0, 0)
                ssAllowInput(report1, 0)
                For j = 0 To ncols
                    report1.Columns(j).Name = ycname(j)
                Next j
                report1.Columns(ncols + 1).Name = "Flow"
                ssColumnforeColor(report1, ncols + 1, solClranswer)
                report1.Refresh()
        End Select

        '      ready to print out results.

        For rownumb = 0 To report1.RowCount - 1
            If (Not readytoload) Then Exit Sub

            ' Rows are filled per model, and the loop stops as soon as readytoload is False.
            Select Case submodel
                Case 1
                    i = rownumb + 1
                    If (i <= nrows) Then
                        report1.Item(0, rownumb).Value = yrname(i)
                        For j = 1 To 3
                            report1.Item(j, rownumb).Value = hFrmt(a(i, j))
                        Next j
                        ' Arcs added by the spanning tree show Y and their cost; the others leave
                        ' both cells blank.
                        If (branchused(i) = -1) Then
                            ' branch is in tree
                            report1.Item(4, rownumb).Value = "Y"
                            report1.Item(5, rownumb).Value = hFrmt(a(i, 3))
                        Else
                            ' branch is not in tree
                            report1.Item(4, rownumb).Value = "   "
                            report1.Item(5, rownumb).Value = "   "
                        End If
                    Else
                        ssRowCellForeColor(report1, rownumb, 0, solClranswer)
                        report1.Item(0, rownumb).Value = "Total"
                        report1.Item(5, rownumb).Value = hFrmt(totalcost)
                    End If

                Case 2
                    ' shortest path
                    If (distance(startnode, terminal) < 1.0E+30) Then
                        ' Grid row r shows the data row recorded as hop r + 1, with its cumulative
                        ' distance in column 4.
                        i = CInt(routex(rownumb + 1, 1))

                        report1.Item(0, rownumb).Value = yrname(i)
                        For j = 1 To 3
                            report1.Item(j, rownumb).Value = hFrmt(a(i, j))
                        Next j
                        report1.Item(4, rownumb).Value = hFrmt(CSng(routex(rownumb + 1, 5)))
                    Else
                        ssRowCellForeColor(report1, rownumb, 0, 255)
                        report1.Item(0, rownumb).Value = "No Path Exists"

                    End If
                Case 3

                    i = rownumb
                    Select Case i
                        Case 0
                            ssRowCellForeColor(report1, rownumb, 0, solClranswer)
                            report1.Item(0, rownumb).Value = "Maximal Network Flow"
                            ssRowCellForeColor(report1, rownumb, 1, solClranswer)
                            report1.Item(1, rownumb).Value = hFrmt(CSng(cumflow))
                        Case Else
                            arcrow = i
                            report1.Item(0, rownumb).Value = yrname(arcrow)
                            ' original forward direction still there?
                            If (atempnet(arcrow, 6) = 0) Then
                                ' Arcs with no backward flow show the forward flow from column 5;
                                ' arcs that carried backward flow show column 6 negated.
                                For j = 1 To ncols
                                    report1.Item(j, rownumb).Value = hFrmt(a(arcrow, j))
                                Next j
                                ' flow in forward direction
                                report1.Item(ncols + 1, rownumb).Value = hFrmt(CSng(atempnet(arcrow, 5)))
                            Else
                                For j = 1 To ncols
                                    report1.Item(j, rownumb).Value = hFrmt(a(arcrow, j))
                                Next j
                                ' flow in backward direction
                                report1.Item(ncols + 1, rownumb).Value = hFrmt(CSng(-atempnet(arcrow, 6)))
                            End If

                    End Select
            End Select
        Next
    End Sub
    Sub slvgoalout()
        ' Sets up a preemptive goal program from the data rows, hands it to GoalSolver2, and shows
        ' the final tableau. Columns 1 and 3 carry weights and columns 2 and 4 priority levels.
        ' Columns 5 to ncols - 2 hold the goal coefficients and the last two the relation code and
        ' target. Rows with both priorities 0 are treated as hard constraints, and pmax, the
        ' largest priority, fixes how many objective rows sit below the goal rows.
        Static nrowsold As Object
        Dim iflag, nbranches As Integer
        Dim ngoal, dummy As Integer
        Dim outstringval As String
        Dim i, kick, zero, kolumn, j, itotal, extrarows, ncdim, nelements, nc1, nrows1, rownum As Integer
        Dim report1 As DataGridView = output1.Problem
        report1.Visible = False
        nelements = 2 * nrows + ncols + 2
        pmax = 0
        extrarows = 0
        Dim nbig_M As Single
        Dim rowver As Integer
        For i = 1 To nrows
            If (a(i, 2) > pmax) Then pmax = CInt(a(i, 2))
            If (a(i, 4) > pmax) Then pmax = CInt(a(i, 4))
            If (a(i, 2) + a(i, 4) = 0) Then
                extrarows = extrarows + 1
            End If
        Next
        ' Rows added under the goals: one per priority level and one for hard constraints, plus
        ' extrarows; pmax 3 with 1 unprioritized row gives 5.
        itotal = pmax + extrarows + 1

        ReDim Preserve yrname(pmax + nrows + 1)
        For i = 1 To pmax
            ' Row nrows + i is labelled with priority pmax - i + 1, which matches where
            ' GoalSolver2 puts each priority. With nrows 4 and pmax 3, rows 5, 6 and 7 are
            ' Priority 3, 2 and 1, so priority 1 sits lowest.
            yrname(i + nrows) = "Priority" & Str(pmax - i + 1)
        Next
        nrows1 = nrows + itotal
        nc1 = ncols + nbranches
        ncdim = ncols + 2
        If ncdim < 10 Then ncdim = 10

        ' dlp gets 2*nrows + ncols + 2 columns, room for the decision columns, one d- and one d+
        ' per goal, and the right-hand side.
        ReDim dlp(nrows1, nelements)
        ReDim ycn(nelements)
        ReDim ijktype(nelements)
        ReDim aalp(nrows1, ncdim)
        ReDim lleg(nrows1)
        ReDim bblp(nrows1)
        Erase varBasic  ' so earlier solved getting turned off
        Erase varDual ' ok now to turn on in solver subroutine
        Erase xxxx
        Erase xdual

        ' keep the original number of rows

        nrowsold = nrows

        ' The four leading columns and the last two leave nc decision variables: ncols = 8 gives
        ' 2, read from data columns 5 and 6.
        nc = ncols - 2 - 4
        For i = 1 To nrows
            lleg(i) = a(i, ncols - 1)
            bblp(i) = a(i, ncols)
            For j = 1 To nc
                aalp(i, j) = a(i, j + 4)
            Next
        Next
        '   ready to call goal program
        ngoal = nrows
        bestsofar = 0
        ' Inside GoalSolver2 the parameters named nrows and ncols are the goal count and nc, not
        ' the module's ncols.
        GoalSolver2(iflag, nrows, nc)
        Application.DoEvents()
        If (cancel_was_pushed) Then
            Exit Sub
        End If
        output1.Text = "Final Tableau"
        If (nc = 2) Then capgraph = "Graph of Goal Program"
        '   ready to sort out output solution
        nrows = nrowsold
        ' Status 1 is reported as unbounded, 3 as stopped, and 2 with a zero bestsofar as
        ' infeasible; in those cases no tableau is shown, and other statuses fall through to it.
        If (iflag = 1) Then
            outstringval = "The solution is unbounded"
            dummy = errors(-1, outstringval)
            GoTo convout
        Else
            If (iflag = 2 And bestsofar = 0) Then GoTo convout
        End If

        If (iflag = 3) Then GoTo convout

        ' store lp solution and value

        ReDim ivlist(var + 1)
        ReDim xxxx(ncols)
        ReDim xdual(nrows + pmax + 1)
        ' Basic decision columns take their values from the right-hand-side column, and duals come
        ' from row 0, as in slvIntOut.
        For i = 1 To ngoal
            j = varBasic(i)
            ivlist(j) = 1
            If (j <= ncols) Then xxxx(j) = dlp(i, var)
            j = varDual(i)
            xdual(i) = -dlp(0, j)
            If (ijktype(j) = 2) Then xdual(i) = -xdual(i)
        Next

        For j = 1 To var - 1
        Next j

        kick = 0
        zero = 0

        kolumn = 1
        '   Output the final tableau
        bestsofar = dlp(0, var)
        ' Rows shown: the goals, the pmax priority rows and, if some row had no priority, the
        ' constraint row. Columns: a label, nc decision columns, nrows d- and nrows d+ columns,
        ' and the RHS; nrows 4 and ncols 8 give 12.
        rownum = nrows + pmax
        If (real_constraint <> 0) Then rownum = rownum + 1
        ssCreate(report1, rownum, ncols - 6 + (2 * nrows) + 1 + 1)
        For j = 1 To report1.ColumnCount - 2
            report1.Columns(j).Name = ycn(j)
        Next
        report1.Columns(report1.ColumnCount - 1).Name = "RHS"
        Call ssSetGridSizes(report1, 0.8, 0, 0)
        Call ssAllowInput(report1, 0)
        readytoload = True
        report1.Visible = True
        report1.Refresh()
        For rowver = 0 To report1.RowCount - 1
            i = rowver + 1
            ' Grid row r shows dlp row r + 1, with its name shifted by addtoprow; every cell, the
            ' RHS included, comes from the final tableau.
            report1.Item(0, rowver).Value = yrname(i - addtoprow)
            For j = 1 To report1.ColumnCount - 1
                nbig_M = dlp(i, j)
                report1.Item(j, rowver).Value = hFrmt(nbig_M)
            Next j
        Next

        Exit Sub
convout:

        If (iflag = 2) Then
            outstringval = "No feasible region exists"
            dummy = errors(-1, outstringval)
        Else
            If (iflag = 3) Then
                ' problem stopped in middle
                outstringval = "Problem stopped in middle"
                dummy = errors(-1, outstringval)
            End If
        End If
    End Sub
    Sub GoalSolver2(ByRef ianswer As Object, ByVal nrows As Object, ByVal ncols As Object)
        ' Simplex for preemptive goal programs on dlp. Rows 1 to nrows are goals, rows nrows + 1
        ' to nrows + pmax are the priority rows with priority 1 lowest, and row nrows + pmax + 1
        ' is the hard-constraint row. Columns run decision variables, one d- per goal (the
        ' starting basis), one d+ per goal, then the right-hand side in column var. Pivoting works
        ' from the bottom row upward and never picks a column with a negative entry in a lower
        ' row. It returns 0 when no row has a usable column and 1 when unbounded.
        Static firstcoef, firstrow As Object
        Dim jcoef, rowver As Integer
        Dim irow, krow As Object
        Dim kick As Integer
        Dim tolerance As Single
        Dim i As Integer
        Dim final As Boolean
        Dim level, ipivot, col, neqn, jlrow As Integer
        Dim report1 As DataGridView = output1.Problem
        Dim loc_level, elim, jright, ratio, rat As Single

        ' max. number of explicit variable allowed.
        neqn = 200
        ReDim iambasic(neqn)
        ReDim ijktype(199)

        firstcoef = 1
        firstrow = 1
        tolerance = 0.0001

        ' make a simple initial basic feasible solution
        var = ncols + 1

        level = 0
        final = False
        ReDim varBasic(199)
        ReDim varDual(199)
        ' initial simplex tableau then modify as needed.

        var = ncols + 1
        ' With the parameters shadowing the module names, ncols here is the decision-variable
        ' count, and names come from ycname shifted past the four leading data columns.
        For i = 1 To nrows
            For col = 1 To ncols
                dlp(i, col) = aalp(i, col)

                ycn(col) = ycname(col + 4)
            Next
        Next

        ' d- columns are the initial basic variables
        For i = 1 To nrows

            ' Goal i's d- column, ncols + i, starts basic, with a unit entry in row i and zeros
            ' elsewhere in rows 0 to nrows. ijktype 1 marks d- and 3 marks d+. For example, ncols
            ' 2 and nrows 3 give d- columns 3 to 5, d+ columns 6 to 8, and the right-hand side in
            ' column 9.
            varBasic(i) = var
            varDual(i) = var

            iambasic(var) = 1

            For irow = 0 To nrows
                dlp(irow, var) = 0
            Next
            dlp(i, var) = 1

            ycn(var) = "d-" & Str(i)
            ijktype(var) = 1
            var = var + 1
        Next
        ' d+ columns
        For i = 1 To nrows
            ' d+ enters goal row i with -1, so each goal reads coefficients + d- - d+ = target.
            dlp(i, var) = -1
            ycn(var) = "d+" & Str(i)
            ijktype(var) = 3
            var = var + 1
        Next

        For i = 0 To nrows
            dlp(i, var) = bblp(i)
        Next

        '       Insert a row for each priority level of the
        '       preemptive goals

        real_constraint = 0
        For i = 1 To nrows
            ' weight of the d- deviation at its priority
            If (a(i, 2) > 0) Then
                ' Priority p goes to row nrows + pmax + 1 - p. The column used is nrows + ncols +
                ' i, goal i's d+ column, and its -1 entry times the column 1 weight is added
                ' there. For example, weight 5 at priority 2 with nrows 4 and pmax 3 puts -5 in
                ' row 6.
                rowver = (pmax + 1) - a(i, 2) + nrows
                col = nrows + ncols + i
                dlp(rowver, col) = dlp(rowver, col) + dlp(i, col) * a(i, 1)
            End If
            ' weight of the d+ deviation at its priority
            If (a(i, 4) > 0) Then
                rowver = (pmax + 1) - a(i, 4) + nrows
                ' The column 3 weight adds the whole goal row, right-hand side included, into its
                ' priority row, skipping only goal i's d- column. Coefficients 2 and 1, target 10
                ' and weight 3 add 6, 3 and 30, plus -3 in the d+ column.
                For col = 1 To var
                    If (col <> ncols + i) Then
                        dlp(rowver, col) = dlp(rowver, col) + dlp(i, col) * a(i, 3)
                    End If
                Next col
            End If
            ' rows without priorities are real constraints

            If (a(i, 2) + a(i, 4) = 0) Then
                ' Hard constraints use the bottom row with weight 1. Relation code 1 or 2 adds the
                ' d+ entry, and code 2 or 3 adds the whole row, its d- column included. The d-
                ' columns of the row last used are then cleared.
                real_constraint = -1
                rowver = pmax + 1 + nrows
                If (lleg(i) <= 2) Then
                    col = nrows + ncols + i
                    dlp(rowver, col) = dlp(rowver, col) + dlp(i, col) * 1
                End If
                If (lleg(i) >= 2) Then
                    For col = 1 To var
                        dlp(rowver, col) = dlp(rowver, col) + dlp(i, col) * 1
                    Next
                End If
            End If
            ' Zero the cells of the basic columns
            For col = ncols + 1 To ncols + nrows
                dlp(rowver, col) = 0
            Next
        Next

        ' The tableau is ready to start pivoting

        kick = 0

        ipivot = 0

again:
        ' No iteration cap: the loop runs until the problem is optimal or unbounded, or is
        ' cancelled.
        ipivot = ipivot + 1

        Application.DoEvents()
        If (cancel_was_pushed) Then
            'software is reentrant and can be cancelled
            Exit Sub
        End If
        ' Find the largest relative profit in the uppermost priority level
        ' that still has one
        Do
            ' kick counts rows finished from the bottom: 0 is the constraint row, then priority 1,
            ' 2 and so on; with nrows 3 and pmax 2 the rows are 6, 5 and 4. kick is set to 0 only
            ' before the first pivot, so after each pivot the scan resumes at the row where it
            ' last found a column.
            rowver = pmax + 1 - kick + nrows
            loc_level = 0
            For col = 1 To var - 1

                ' do not disturb the higher priority levels
                For krow = rowver + 1 To nrows + pmax + 1
                    ' A column with a negative entry in any lower row is passed over, so rows
                    ' already settled are not made worse.
                    If (dlp(krow, col) < 0) Then GoTo kickit
                Next

                ' Entering column: the largest positive entry in this row, the first one on ties;
                ' if it is below tolerance the row counts as finished.
                If (dlp(rowver, col) > loc_level) Then
                    loc_level = dlp(rowver, col)
                    jcoef = col
                End If

kickit:

            Next
            If loc_level >= tolerance Then GoTo solept
            kick = kick + 1
        Loop While kick <= pmax

        ' optimal: procedure ends.
        ianswer = 0
        Exit Sub

solept:

        '       choose the leaving row by the minimum ratio test

        rat = 1.0E+30
        jlrow = -1
        For i = 1 To nrows
            If (dlp(i, jcoef) <= 0) Then GoTo ign
            ' Minimum ratio over goal rows with a positive entry in the entering column. For
            ' example, right sides 12 and 6 over entries 4 and 3 give 3 and 2, so the second row
            ' leaves. No positive entry at all means unbounded.
            ratio = dlp(i, var) / dlp(i, jcoef)
            If (ratio < rat) Then
                rat = ratio
                jlrow = i
            End If
ign:
        Next
        ' check for unboundedness

        If (jlrow <= 0) Then
            ianswer = 1 'procedure ends.
            Exit Sub
        End If
        jright = dlp(jlrow, jcoef)
        ' The leaving column is marked nonbasic (0), or 2 when its ijktype is 4 or more, and the
        ' entering column becomes basic.
        col = varBasic(jlrow)
        If (ijktype(col) < 4) Then
            iambasic(col) = 0
        Else
            iambasic(col) = 2
        End If
        varBasic(jlrow) = jcoef
        iambasic(jcoef) = 1

        '   divide pivot row by pivot column element
        For col = 1 To var
            ' The pivot row, right-hand side included, is divided by the pivot entry.
            dlp(jlrow, col) = dlp(jlrow, col) / jright
        Next

        ' Perform row elimination on all non-basic columns
        For col = 1 To var
            ' Elimination covers rows 1 to nrows + pmax + 1 but not row 0, and skips basic
            ' columns. The pivot column is left for last because every row's multiplier elim is
            ' read from it. Results smaller than tolerance are stored as 0.
            If (col = jcoef) Then GoTo next3

            '   do nothing, this is correct element already
            If (iambasic(col) >= 1) Then GoTo next3

            For i = 1 To nrows + pmax + 1
                'skip if this is the pivot row
                If (i = jlrow) Then GoTo next5

                elim = dlp(i, jcoef)
                dlp(i, col) = dlp(i, col) - elim * dlp(jlrow, col)

                If (abs(dlp(i, col)) < tolerance) Then dlp(i, col) = 0

next5:
            Next i

next3:
        Next col

        ' Set the pivot column to a unit column

        For i = 1 To nrows + pmax + 1
            dlp(i, jcoef) = 0
        Next i

        dlp(jlrow, jcoef) = 1
        'continue with next pivot

        GoTo again

    End Sub
    Sub slvGameout()
        ' Solves a two-person zero-sum game from a payoff matrix. It finds the pure-strategy
        ' maximin and minimax values, shifts all payoffs to be nonnegative, and builds an LP whose
        ' variable values give the column player's mix and whose duals give the row player's mix.
        ' The game value is the LP objective minus the shift. The mixes are written back into the
        ' data, and expected payoffs against them go to RowgameMult and ColgameMult before the
        ' grid is filled.
        Dim gamestr As String
        Dim big_M As Object
        Dim ngoal, i, kick, zero, kolumn, j, ncdim, nelements, nelements1, nrowsgame1, nr2 As Integer
        Dim iflag As Integer = 0
        Dim newproblem As Integer = 0
        Dim extra_rows As Integer = 0
        Dim nextra As Integer = 0
        Dim bigx, vala As Object
        Dim report1 As DataGridView = output1.Problem
        ReDim gamerowmin(nrows)
        ReDim gamecolmax(ncols)
        zmaximin = -2.0E+30
        Dim bigz As Object
        Dim rownum As Integer
        Dim koo As Object
        Dim pseudo(,) As Object
        Dim q, add2val As Object
        ' zmaximin is the largest row minimum and zminimax the smallest column maximum. For
        ' example, payoffs 3 1 / 0 2 have row minima 1 and 0, giving 1, and column maxima 3 and 2,
        ' giving 2. Because the two differ, there is no pure saddle point.
        For i = 1 To nrows
            add2val = 2.0E+30
            For j = 1 To ncols
                If (a(i, j) < add2val) Then add2val = a(i, j)
            Next
            gamerowmin(i) = add2val
            If (add2val > zmaximin) Then
                zmaximin = add2val
            End If
        Next

        zminimax = 2.0E+30

        For j = 1 To ncols
            q = -2.0E+30
            For i = 1 To nrows
                If (a(i, j) > q) Then q = a(i, j)
            Next
            gamecolmax(j) = q
            If (q < zminimax) Then
                zminimax = q
            End If

        Next
        ' vala and bigx are the smallest and largest payoffs; gamerowmin is recomputed with the
        ' same values while pseudo copies the matrix.
        vala = 2.0E+30
        bigx = -2.0E+30

        ReDim pseudo(nrows, ncols)
        For i = 1 To nrows

            add2val = 2.0E+30

            For j = 1 To ncols

                If (a(i, j) < add2val) Then add2val = a(i, j)
                pseudo(i, j) = a(i, j)
                If (a(i, j) < vala) Then vala = a(i, j)

                If (a(i, j) > bigx) Then
                    bigx = a(i, j)
                End If

            Next
            gamerowmin(i) = add2val
        Next
        '		shift the payoffs so that all are non-negative
        If (vala = bigx) Then

            ' Shift: the negated smallest payoff when it is negative, 0 when none is negative, and
            ' 1 when all payoffs are equal. A smallest payoff of -4 adds 4, so payoffs -4 and 3
            ' become 0 and 7.
            big_M = 1

        Else

            If (vala < 0) Then
                big_M = -vala
            Else
                big_M = 0
            End If
        End If

        ' One extra column for the game value and one extra row for the probabilities; nelements
        ' sizes dlp as in the goal case.
        ncolsgame = ncols + 1
        nrowsgame = nrows + 1
        nelements = 2 * nrowsgame + ncolsgame + 2

        nrowsgame1 = nrowsgame + extra_rows
        nelements1 = ncolsgame + nextra
        If newproblem = 1 Then
            ReDim yrname(nrowsgame1)
            ReDim ycname(nelements + nextra)
        End If
        ncdim = ncols + 2
        If ncdim < 10 Then ncdim = 10 'min # of columns is 10
        ReDim dlp(nrowsgame, nelements)
        ReDim ycn(nelements)
        ReDim ijktype(nelements)
        ReDim aalp(nrowsgame, ncdim)
        ReDim lleg(nrowsgame)
        ReDim bblp(nrowsgame)
        Erase varBasic  ' so earlier solved getting turned off
        Erase varDual ' ok now to turn on in solver subroutine
        Erase xxxx
        Erase xdual

        ' Objective: coefficient -1 on the game-value column in row 0.
        aalp(0, ncolsgame) = -1

        For i = 1 To nrowsgame - 1

            lleg(i) = 1
            bblp(i) = 0

            For j = 1 To ncolsgame - 1
                ' Row i: shifted payoffs times the column probabilities minus the game value, with
                ' relation code 1 and right side 0.
                aalp(i, j) = pseudo(i, j) + big_M
            Next j
            aalp(i, ncolsgame) = -1

        Next
        i = nrowsgame
        For j = 1 To ncolsgame - 1
            aalp(i, j) = 1
        Next j
        ' Last row: the column probabilities sum to 1, with all coefficients 1, relation code 2
        ' and right side 1.
        lleg(i) = 2
        bblp(i) = 1

        ycname(ncolsgame) = "Row Mix"

        ngoal = nrowsgame
        bestsofar = 0
        ' Results are then read from dlp through varBasic and varDual, as in slvIntOut.
        lpsolver(iflag, nrowsgame, ncolsgame)

        ReDim ivlist(var + 1)
        ReDim xxxx(ncolsgame)
        ReDim xdual(nrowsgame)

        For i = 1 To ngoal

            j = varBasic(i)
            ivlist(j) = 1
            ' Only the ncols payoff columns are kept; the game-value column is not.
            If (j <= ncols) Then
                xxxx(j) = dlp(i, var)
            End If

            j = varDual(i)
            xdual(i) = -dlp(0, j)

            If (ijktype(j) = 2) Then xdual(i) = -xdual(i)
        Next i

        For j = 1 To var - 1
            If (ivlist(j) = 0 And dlp(0, j) = 0 And ijktype(j) < 3) Then Exit For
        Next j

        kick = 0
        zero = 0

        kolumn = 1
        bestsofar = dlp(0, var)
        ' The LP optimum is the value of the shifted game, so the shift is subtracted: 5.5 with a
        ' shift of 4 gives 1.5.
        gameValue = abs(CSng(bestsofar)) - big_M
        '      save the mixes of both players
        For i = 1 To nrows
            ' The row mix goes into data column ncols + 1 and the column mix into data row nrows +
            ' 1, so the data gains a column and a row after a solve.
            a(i, ncols + 1) = xdual(i)
        Next

        yrname(nrows + 1) = "Column mix"
        For j = 1 To ncols
            a(nrows + 1, j) = xxxx(j)
        Next
        game_p = xxxx(1)
        game_q = xdual(1)

        ' The grid is sized from the input grid, with two extra rows and one extra column; nc is
        ' overwritten here.
        nr2 = dataform.Problem.RowCount + 2
        nc = dataform.Problem.ColumnCount + 1
        ssCreate(report1, nr2, nc)
        ssColumnforeColor(report1, report1.ColumnCount - 1, solClranswer)

        For j = 1 To (report1.ColumnCount - 1)
            report1.Columns(j).Name = ycname(j)
        Next j

        For j = ncols + 1 To var
            ycn(j) = ""
        Next

        If ncols = 2 Or nrows = 2 Then capgraph = "Graph of Game"
        ssSetGridSizes(report1, 0, 0, 0)
        ssAllowInput(report1, 0)
        readytoload = True
        report1.Visible = True
        report1.Refresh()
        set_instruction("Row's optimal mix is on the right. Column's optimal mix is at the bottom.", -1)

        ' expected payoffs of each row and column against the opponent's mix
        ReDim RowgameMult(nrowsgame, ncolsgame + 1)
        ' RowgameMult(i, j) is the payoff times the column player's probability, and column
        ' ncolsgame ends with the row's expected payoff. For example, row 3 1 against mix 0.25
        ' 0.75 gives 0.75 + 0.75 = 1.5.
        For i = 1 To nrowsgame
            koo = 0
            For j = 1 To ncolsgame
                bigz = a(i, j) * xxxx(j)
                RowgameMult(i, j) = bigz
                koo = koo + bigz
            Next j
            RowgameMult(i, ncolsgame) = koo
        Next i

        ReDim ColgameMult(nrowsgame + 1, ncolsgame)
        ' ColgameMult does the same for each column against the row mix, with the totals in row
        ' nrowsgame.
        For j = 1 To ncols
            koo = 0
            For i = 1 To nrows
                bigz = a(i, j) * xdual(i)
                ColgameMult(i, j) = bigz
                koo = koo + bigz
            Next
            ColgameMult(nrowsgame, j) = koo
        Next j

        For rownum = 0 To report1.RowCount - 1
            If Not readytoload Then Exit Sub
            i = rownum + 1
            Select Case i
                ' Row layout: payoff rows with the row mix in the last column, then the column mix
                ' at row nrowsgame, a blank row, and the game value at nrowsgame + 2. The
                ' nrowsgame + 2 case is listed first, but each index matches only one case.
                Case nrowsgame + 2
                    ssRowCellForeColor(report1, rownum, 0, solClranswer)
                    report1.Item(0, rownum).Value = "Value of game (to row)"
                    gamestr = hFrmt(CSng(gameValue))
                    ssRowCellForeColor(report1, rownum, 1, solClranswer)
                    report1.Item(1, rownum).Value = gamestr
                Case Is < nrowsgame
                    report1.Item(0, rownum).Value = yrname(i - addtoprow)
                    For j = 1 To ncolsgame
                        report1.Item(j, rownum).Value = hFrmt(a(i - addtoprow, j))
                    Next

                    report1.Item(report1.ColumnCount - 1, rownum).Value = hFrmt(xdual(i))
                Case nrowsgame
                    report1.Item(0, rownum).Value = "Column Mix--->"
                    ssRowCellForeColor(report1, rownum, 0, solClranswer)
                    For j = 1 To ncolsgame - 1
                        ssRowCellForeColor(report1, rownum, j, solClranswer)
                        report1.Item(j, rownum).Value = hFrmt(xxxx(j))
                    Next

                Case nrowsgame + 1
                    For j = 1 To ncolsgame

                    Next j
            End Select
        Next
    End Sub
End Module
