' Validates the data grid for the model selected before solving, branching first on the
' three-letter model code in yext and then on submodel, method and the option toggle minmaxtog.
' dataChecker reads the shared grid a, the row and column names yrname and ycname, and the sizes
' nrows and ncols. For some models it also writes derived values back into shared state: averages
' and deviations, node types, regression matrices, fixed rooms, cycle time and a remapped method
' number. Every failed check fills emes1 and errnum and jumps to one exit that reports through
' errors and sets the ByRef errorfound flag. Softer problems only show a message box and let the
' check continue.
Partial Public Class results
    Inherits Form


#Region " Check Data Routine "

    ''' <summary>
    ''' Returns True only after a blocking problem, and errorfound carries the same value back to
    ''' the caller. Return 0 and Exit Function both give False, which means the data passed. It
    ''' depends on yext, submodel, method, nrows, ncols and the grid a having been loaded first. It
    ''' can also change a, method and several shared arrays.
    ''' </summary>
    Private Function dataChecker(ByRef errorfound As Boolean) As Boolean
        Dim emes2 As String
        Dim emes3 As String = "", emes4 As String = "", emes5 As String = ""
        Dim s, t As Integer
        Dim x, y, j, l, cnt2, maxcount, numrows, errnum, arcdirections, lastnode As Integer
        Dim c, k, m, n, q, z As Object
        Dim sum1, sum2, sum3, sum4, sum5, sump, avg, max2, maxpos, tim, arate, srate, servers, popsize, sumvol As Double
        Dim tbase, tlast, ibase, meandiff, stdev, cycleTime, tdif, verysmall, levelx, levlast As Double
        Dim h_string, value_string, mess1, xxx, yyy As String
        Dim noFreq As Boolean

        ' Any runtime error from here on jumps to unexpectedError, such as an index outside a or
        ' ctable, or a conversion failure. That path reports code 30 rather than one of the
        ' specific messages below.
        On Error GoTo unexpectedError

        ' minmaxtog is refreshed only from a visible, checked option button. If neither button
        ' qualifies, it keeps whatever value it had before, and many branches below depend on it.
        If Option3D11.Checked And Option3d11.Visible Then minmaxtog = 1
        If option3D12.Checked And option3D12.Visible Then minmaxtog = 2

        ' Spinner values are copied into shared value1 and value2 before any check. Later branches
        ' read these copies, for example the moving-average length, the sample size or the number
        ' of simulation trials.
        value1 = scrollTexts1.Value
        value2 = scrollTexts2.Value

        Dim labx As GroupBox
        Dim nud As NumericUpDown

        ' Cleared here so that a failure from an earlier call does not carry over. After this,
        ' only the shared error exit or a networkRoutines call can set it again.
        errorfound = False

        ' CHECK scroll TEXTS
        For lS As Integer = 1 To 2
            ' The first pass pairs frame Frames4 with spinner scrollTexts1, and the second pairs
            ' Frames5 with scrollTexts2. A frame that is hidden skips its spinner entirely.
            If lS = 1 Then
                labx = Frames4
                nud = scrollTexts1
            Else
                labx = Frames5
                nud = scrollTexts2
            End If
            If labx.Visible Then
                ' The upper bound is nrows only for forecasting submodel 1, methods 8 or 9, with
                ' minmaxtog 2. In every other case the spinner is compared with itself, which can
                ' never be greater. Example: with 12 data rows and a spinner value of 15 in that
                ' mode, the message appears. Break-even and inventory models are never checked
                ' against the upper bound.
                If (nud.Value > If((yext = "FOR" And submodel = 1) And (method = 8 Or method = 9) And minmaxtog = 2, nrows, nud.Value)) _
                  And (yext <> "BRE" And yext <> "INV") Then
                    emes2 = labx.Text & " is too high. It is being reset to its maximum value. Be sure to check that this value is correct!"
                    MsgBox(emes2, , msgTitle)
                    noloop = False   'instead of End
                ElseIf nud.Value < nud.Minimum Then
                    ' A spinner below its own Minimum only produces a warning box and clears
                    ' noloop. The checks then carry on without setting errorfound.
                    emes2 = labx.Text & " is too low. It is being reset to its minimum value"
                    MsgBox(emes2, , msgTitle)
                    noloop = False   'instead of End
                End If
            End If
        Next lS

        ' CHECK CAPITAL BUDGETING DATA
        If yext = "CAP" Then
            ' Capital budgeting method 2 runs its loop over rows 0 to nrows and then reports no
            ' error. Other capital budgeting methods fall through to Exit Function and also pass.
            If method = 2 Then
                sum2 = 0
                For x = 0 To nrows
                    sum2 = sum2 + a(x, 1) - a(x, 2)
                Next x
                Return 0
            End If

            ' CHECK WORKER ASSIGNMENT
        ElseIf yext = "WOR" Then
            ' Worker assignment submodel 2 needs a nonzero accuracy level in column 1 of every
            ' row.
            For x = 1 To nrows
                If (submodel = 2 And a(x, 1) = 0) Then
                    emes1 = "The accuracy level must be strictly positive"
                    errnum = 1
                    GoTo DataCheckerErrors
                End If
            Next x
            ' Submodel 3 keeps its single accuracy level in row 2, column 1.
            If submodel = 3 And a(2, 1) = 0 Then
                emes1 = "The accuracy level must be strictly positive"
                errnum = 1
                GoTo DataCheckerErrors
            End If
            ' In submodel 1 each row needs at least one positive entry in columns 2 through ncols.
            ' Zero and negative cells count as empty.
            If submodel = 1 Then
                'all rows must have some data!
                For x = 1 To nrows
                    sum2 = 0
                    cnt2 = 0
                    For l = 2 To ncols
                        If a(x, l) > 0 Then
                            sum2 = sum2 + a(x, l)
                            cnt2 = cnt2 + 1
                        End If
                    Next l
                    If cnt2 = 0 Then
                        emes1 = "You have not entered data for one of the rows - " & yrname(x) & "."
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                Next x
            End If
            ' Submodel 2 either derives each row's average from its observations or reads the
            ' average directly. A zero average fails in both cases.
            If submodel = 2 Then
                For s = 1 To nrows
                    ' With minmaxtog 2, columns 2 to ncols of each row are observations and only
                    ' positive entries count. Example: 4, 6, 0, 8 gives mean (4+6+8)/3 = 6 and Sxx
                    ' = 4+0+4 = 8. The stored sample deviation is then sqrt(8/2) = 2. The grid
                    ' must therefore have room for columns ncols+1 and ncols+2.
                    If minmaxtog = 2 Then
                        'this is a frequency table
                        sum2 = 0
                        cnt2 = 0
                        ' The count of positive cells doubles as the divisor, so zeros do not pull
                        ' the mean down.
                        For l = 2 To ncols        'sum up all but first column values
                            If a(s, l) > 0 Then
                                sum2 = sum2 + a(s, l)
                                cnt2 = cnt2 + 1
                            End If
                        Next l
                        If cnt2 = 0 Then
                            emes1 = "You have not entered data for one of the rows - " & yrname(s) & "."
                            errnum = 1
                            GoTo DataCheckerErrors
                        End If
                        a(s, ncols + 1) = sum2 / cnt2  'here i put the average in the ncols+1 column
                        avg = a(s, ncols + 1)
                        sum2 = 0
                        cnt2 = 0
                        For l = 2 To ncols        'sum up all but first column values
                            If a(s, l) > 0 Then
                                sum2 = sum2 + (a(s, l) - avg) ^ 2       'this is the Sxx numerator
                                cnt2 = cnt2 + 1
                            End If
                        Next l
                        ' The n-1 divisor is used, so a row with a single positive value gets no
                        ' deviation written.
                        If cnt2 > 1 Then
                            'if only 1 then the standard deviation is 0 and we don't need to do anything
                            a(s, ncols + 2) = sqr(sum2 / (cnt2 - 1))       'this is the standard deviation
                        End If
                        'else place the average in the ncols+1 column
                    Else
                        ' Otherwise column 2 already holds the row's average. No deviation is
                        ' computed and nothing is written past ncols.
                        avg = a(s, 2)
                    End If
                    ' The zero test applies to the computed mean and to the typed average alike.
                    ' An all-zero frequency row has already been caught above with its row name.
                    If avg = 0 Then
                        emes1 = "You have not entered data or an average"
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                Next s
                Return 0
            End If
            ' LINEAR PROGRAMMING CHECK
        ElseIf yext = "LIN" Then
            For x = 1 To nrows
                ' Column ncols-1 holds the constraint sign code, which must lie between 1 and 3
                ' inclusive. Example: 0 or 4 is rejected and 2 passes.
                If a(x, ncols - 1) < 1 Or a(x, ncols - 1) > 3 Then

                    emes1 = "Something is wrong with the sign in constraint" & Str(x) & " (" & yrname(x) & ")"
                    errnum = 1
                    GoTo DataCheckerErrors
                End If
            Next
            Return 0

            'DECISION ANALYSIS CHECK
        ElseIf yext = "DEC" Then
            Select Case submodel
                ' Decision submodel 5 needs the weights in column 1 to have a nonzero total. Equal
                ' positive weights pass.
                Case 5
                    sum2 = 0
                    For s = 1 To nrows
                        sum2 = sum2 + a(s, 1)
                    Next
                    If sum2 = 0 Then
                        emes1 = "The weights add to 0. If you want equal weights place the same number in each cell. You may want to place a one in the first weight and then use the copy down option from edit or the toolbar."
                        errnum = 11
                        GoTo DataCheckerErrors
                    End If

                ' Submodel 4 takes its probabilities from column 2 starting at row 6, because rows
                ' 1 to 5 are not part of the distribution. Example: 0.3 + 0.3 + 0.395 = 0.995
                ' passes, while 0.98 fails.
                Case 4
                    sum3 = 0
                    For x = 6 To nrows
                        sum3 = sum3 + a(x, 2)
                    Next
                    If sum3 < 0.99 Or sum3 > 1.01 Then
                        emes1 = "The probabilities sum to" & Str(sum3) & ". They must sum to 1 (+/- .01)."
                        errnum = 7
                        GoTo DataCheckerErrors
                    End If

                Case 3
                    'sum probabilities of all branches out of each decision node and the chance node and make sure they all sum to 1. 
                    For s = 1 To maxnode
                        ' The tree is read from the nodes array rather than the grid. Each chance
                        ' node, meaning any non-decision node with children, has its children's
                        ' probabilities summed.
                        If Not nodes(s).decisionNode And nodes(s).children > 0 Then
                            sum2 = 0
                            ' Only nodes numbered after s are scanned, so the check relies on each
                            ' child appearing later in nodes than its parent. Example: children at
                            ' 0.5 and 0.495 pass, and 0.5 and 0.4 fail.
                            For x = s + 1 To maxnode
                                If nodes(x).parent = s Then
                                    sum2 = sum2 + nodes(x).probability
                                End If
                            Next x
                            If abs(sum2 - 1) > 0.01 Then
                                emes1 = "The probabilities from node" & Str(s) & " sum to" & Str(sum2) & ". They must sum to 1 (+/- .01)"
                                errnum = 1
                                GoTo DataCheckerErrors
                            End If
                        End If
                    Next s
                    Return 0

                ' Submodel 1 takes its state probabilities from row 0, columns 1 to ncols.
                Case 1
                    sum2 = 0
                    For s = 1 To ncols
                        sum2 = sum2 + a(0, s)
                    Next s
                    ' An all-zero row is allowed and sets probssumtozero, which tells later code
                    ' to ignore the probabilities. Any positive total must fall between 0.99 and
                    ' 1.01.
                    probssumtozero = True
                    If sum2 > 0 Then
                        probssumtozero = False
                        If sum2 < 0.99 Or sum2 > 1.01 Then
                            emes1 = "The probabilities sum to" & Str(sum2) & ". They must either sum to 1 " &
                                "or each must be 0 in which case they will be ignored."
                            errnum = 1
                            GoTo DataCheckerErrors
                        End If
                    End If
                    Return 0

                ' Submodel 2 lists the tree as branches, one per row. Column 1 is the start node,
                ' column 2 the end node, column 3 the probability and column 4 the end value.
                Case 2
                    ' The bound tested is 999. Larger numbers are rejected before they are used as
                    ' array sizes further down.
                    For x = 1 To nrows
                        If a(x, 1) > 999 Or a(x, 2) > 999 Then
                            emes1 = "One or both node numbers are too high. Node numbers must be integers between 1 and 90"
                            emes1 = emes1 & ". See " & yrname(x)
                            errnum = 9
                            GoTo DataCheckerErrors
                        End If
                    Next x
                    'find maximum number
                    networkRoutines(1, -1, nrows, errorfound)
                    ' networkRoutines reports its own problem through errorfound. The function
                    ' then returns True straight away without calling errors a second time.
                    If errorfound Then GoTo restoreMouse
                    maxnodenumber = 0
                    ' Each pair of rows is compared once, so any node entered by two branches is
                    ' caught and the input stays a tree. The same pass records the largest node
                    ' number on either end of a branch.
                    For y = 1 To nrows
                        For j = y + 1 To nrows
                            If a(y, 2) = a(j, 2) Then
                                emes1 = "There are two branches INTO node " & Str(a(y, 2))
                                emes1 = emes1 & ". See " & yrname(y) & " and " & yrname(j)
                                errnum = 3
                                GoTo DataCheckerErrors
                            End If
                        Next j
                        If a(y, 1) > maxnodenumber Then maxnodenumber = a(y, 1)
                        If a(y, 2) > maxnodenumber Then maxnodenumber = a(y, 2)
                    Next y
                    'now check values of final nodes being zero
                    #If Not Free Then
                    ' These arrays are sized by the largest node number so that node numbers can
                    ' index them directly. The block between #If and #End If is only compiled when
                    ' the Free symbol is not defined.
                    ReDim Value(maxnodenumber)
                    ReDim idectype(maxnodenumber)
                    ReDim dt(maxnodenumber, maxnodenumber)
                    ' Every end node is marked type 3 and given its payoff. The loop starts at row
                    ' 0, so that row's end node is marked as well.
                    For x = 0 To nrows
                        l = a(x, 2)
                        Value(l) = a(x, 4)
                        idectype(l) = 3
                    Next x

                    ' A start node that still reads 3 is also the end of some branch, meaning an
                    ' interior node, and is classified the first time it is met. The root is never
                    ' an end node, keeps type 0, and is not checked here.
                    For s = 1 To nrows
                        l = a(s, 1)
                        If idectype(l) = 3 Then
                            sump = a(s, 3)
                            ' The first branch out decides the node's kind. A positive probability
                            ' makes it a chance node, type 1, and then every branch out must be
                            ' positive and the total must be within 0.001 of 1. Example: node 2
                            ' with 0.4 and 0.6 passes, while 0.4 and 0 stops with code 4.
                            If sump > 0 Then
                                idectype(l) = 1
                                sum2 = 0
                                ' Scanning from row s is enough, because rows above s never had
                                ' this start node. Otherwise the node would already have been
                                ' classified and no longer read 3.
                                For x = s To nrows
                                    j = a(x, 1)
                                    If j = l Then sum2 = sum2 + a(x, 3)
                                    If j = l And a(x, 3) = 0 Then
                                        emes1 = "The starting node is a probabilistic node yet this branch (" & yrname(x) & ") has no probability (=0)."
                                        errnum = 4
                                        GoTo DataCheckerErrors
                                    End If
                                Next x
                                If abs(sum2 - 1) > 0.001 Then
                                    emes1 = "Probabilities sum to" & Str(sum2)
                                    emes1 = emes1 & " for branches out of node" & Str(l)
                                    emes1 = emes1 & ". They should either sum to 1 or each be zero."
                                    errnum = 5
                                    GoTo DataCheckerErrors
                                End If
                            Else
                                ' A zero probability on the first branch makes the node a decision
                                ' node, type 2. No later branch out of it may then carry a
                                ' probability.
                                idectype(l) = 2
                                For x = s To nrows
                                    j = a(x, 1)
                                    If j = l And a(x, 3) > 0 Then
                                        emes1 = "Cannot tell if node " & Str(l) & " is final or chance node."
                                        emes1 = emes1 & " Some branches out have probabilities, some have none."
                                        errnum = 6
                                        GoTo DataCheckerErrors
                                    End If
                                Next x
                            End If
                        End If
                    Next s

                    'Make sure that nodes are not (1,2) and (2,1) so you don't have 
                    For s = 0 To nrows : dt(s, s) = 1 : Next s
                    ' dt is built up as a reachability matrix, where dt(i,j) = 1 means j can be
                    ' reached from i. For each branch x to l, anything that reaches x now reaches
                    ' l, and x reaches everything l reaches. Example: after 1 to 2 and 2 to 3,
                    ' dt(1,3) = 1, so a branch 3 to 1 finds dt(1,3) set and is reported as a
                    ' cycle.
                    For y = 1 To nrows
                        x = a(y, 1)
                        l = a(y, 2)
                        dt(x, l) = 1
                        For s = 0 To nrows
                            If dt(s, x) = 1 Then dt(s, l) = 1
                        Next s
                        For s = 0 To nrows
                            If dt(l, s) = 1 Then dt(x, s) = 1
                        Next s
                        ' If l can already reach x, adding the branch x to l closes a loop.
                        If dt(l, x) = 1 Then
                            emes1 = "There seems to be a problem with the start and end nodes."
                            emes1 = emes1 & " There is a loop(cycle) in your tree. See " & yrname(x) & " and " &
                                yrname(l)
                            errnum = 7
                            GoTo DataCheckerErrors
                        End If
                    Next y

                    #End If

                    ' Node 0 is rejected only here, after the tree checks above have already run.
                    For x = 1 To nrows
                        If a(x, 1) = 0 Or a(x, 2) = 0 Then
                            emes1 = "You can not use 0 as a node number. Start the numbering at 1."
                            emes1 = emes1 & " See " & yrname(x)
                            errnum = 8
                            GoTo DataCheckerErrors
                        End If
                    Next x
                    Return 0
            End Select

            'BREAK EVEN CHECK
        ElseIf yext = "BRE" Then
            Select Case submodel
                ' Break-even submodel 1 passes as soon as any cell in columns 2 to ncols+1 is
                ' positive. It fails with code 101 only when every cell is zero or negative.
                Case 1
                    For x = 1 To nrows
                        For l = 2 To ncols + 1
                            If a(x, l) > 0 Then GoTo breDataFound
                        Next l
                    Next x
                    emes1 = "All data values are 0."
                    errnum = 101
                    GoTo DataCheckerErrors
breDataFound:
                    Return 0
                Case 2
                    ' Submodel 2 reads the revenue from row 3, column 3 and compares it with the
                    ' variable cost in row 2, column 2. Equal values pass.
                    If a(3, 3) = 0 Then
                        emes1 = "You have no revenue"
                        errnum = 101
                        GoTo DataCheckerErrors
                    End If
                    If a(3, 3) < a(2, 2) Then
                        emes1 = "Your revenue is less than your variable cost."
                        errnum = 101
                        GoTo DataCheckerErrors
                    End If
                Case 3
                    For x = 1 To nrows
                        ' In submodel 3 each row's column 1 price must be strictly above its
                        ' column 2 cost, so a price equal to the cost is rejected.
                        If a(x, 1) <= a(x, 2) Then
                            emes1 = "The cost of " & yrname(x) & "is greater than the selling price."
                            errnum = 101
                            GoTo DataCheckerErrors
                        End If
                        For l = 1 To 2
                            ' A cell equal to -99 is reported with the message that the input is
                            ' 0.
                            If a(x, l) = -99 Then
                                emes1 = "One of the data inputs for " & yrname(x) & "is 0. The price and cost must be strictly greater than 0."
                                errnum = 101
                                GoTo DataCheckerErrors
                            End If
                        Next l

                    Next x
            End Select
            ' Every break-even submodel that gets past its checks returns False here.
            Return 0

            'FORECASTING CHECK
        ElseIf yext = "FOR" Then
            Select Case submodel
                Case 1
                    ' Moving averages, methods 1 and 2, cannot span more periods than there are
                    ' data rows. Example: 5 periods with 4 rows stops with code 123.
                    If method = 1 Or method = 2 Then
                        If value1 > nrows Then
                            emes1 = "The number of periods in the moving average cannot be greater than the number of periods of data"
                            errnum = 123
                            GoTo DataCheckerErrors
                        End If
                    End If
                    ' Weighted moving average weights sit in column 0 of rows 1 to value1. Only
                    ' their total is tested here, because the message says they are rescaled by
                    ' that total.
                    If method = 2 Then
                        sum3 = 0
                        sum2 = value1
                        For s = 1 To sum2
                            sum3 = sum3 + a(s, 0)
                        Next s
                        If sum3 = 0 Then
                            emes1 = "The weights add to 0. They must add to a positive value (and will be rescaled according to their sum.)"
                            errnum = 1
                            GoTo DataCheckerErrors
                        End If
                    End If
                    ' Decomposition methods 7 and 8 need a nonzero total of the data in column 1.
                    If method = 7 Or method = 8 Then
                        sum2 = 0
                        For s = 1 To nrows
                            sum2 = sum2 + a(s, 1)
                        Next s
                        If sum2 = 0 Then
                            emes1 = "The data add to 0. They must add to a positive value for decomposition"
                            errnum = 10
                            GoTo DataCheckerErrors
                        End If
                    End If
                    ' A zero data point only produces a note and then returns no error. Any other
                    ' checks for submodel 1 have already run by this point.
                    For s = 1 To nrows
                        If a(s, 1) = 0 Then
                            MsgBox("NOTE: The MAPE is ill-defined since there is a data point with a value of 0", , msgTitle)
                            Return 0
                        End If
                    Next s
                    Return 0
                Case 2
                    ' The message is set before building the matrices, so every regression failure
                    ' below shows the same text. Only errnum tells the steps apart.
                    emes1 = "There is something wrong with your data. Either a column is a constant or one column is a combination of other columns."
                    ' The design matrix has a column 0 of ones for the intercept. Its columns 1 to
                    ' ncols come from grid columns 2 to ncols+1, and column 1 of the grid is the
                    ' dependent variable. Row 0 stays zero, so it adds nothing to the products.
                    ReDim foreX1(nrows, ncols)
                    ReDim xt(ncols, nrows)
                    ReDim xtx(ncols, ncols)
                    ' xt is filled alongside as the transpose, so X'X and X'y can be formed with
                    ' matmults.
                    For s = 1 To nrows
                        foreX1(s, 0) = 1
                        xt(0, s) = 1
                        For j = 1 To ncols
                            foreX1(s, j) = a(s, j + 1)
                            xt(j, s) = foreX1(s, j)
                        Next j
                    Next s
                    Dim xploc(ncols, ncols), preX(ncols, ncols) As Double
                    Dim lll As Integer
                    ' X'X is formed twice. xploc keeps the original, while xtx is about to be
                    ' replaced by its inverse. Only the status of the second product is tested.
                    lll = matmults(xt, foreX1, xploc)
                    lll = matmults(xt, foreX1, xtx)
                    If lll <> 0 Then
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                    ' MatInvS inverts xtx in place, and a nonzero status means the inversion
                    ' failed.
                    lll = MatInvS(xtx)
                    If lll <> 0 Then
                        errnum = 2
                        GoTo DataCheckerErrors
                    End If
                    ' The original X'X is multiplied by the inverse, which should give the
                    ' identity. Each diagonal entry must be within 0.01 of 1. Example: 0.995
                    ' passes and 0.985 stops with code 3, which catches data that is nearly
                    ' collinear.
                    lll = matmults(xploc, xtx, preX)
                    verysmall = 0.01
                    For l = 0 To ncols
                        If CDbl(abs(preX(l, l) - 1)) > verysmall Then
                            errnum = 3
                            GoTo DataCheckerErrors
                        End If
                    Next l
                    foreX1 = Nothing

                    Dim xploc1(ncols, nrows) As Double
                    ' The inverse times X' is then multiplied by y below, which gives the
                    ' least-squares coefficients (X'X)^-1 X'y.
                    lll = matmults(xtx, xt, xploc1)
                    If lll <> 0 Then
                        errnum = 4
                        GoTo DataCheckerErrors
                    End If
                    xt = Nothing
                    Dim yy(nrows, 1) As Double
                    ' bbb is left in shared state with ncols+1 rows: row 0 is the intercept and
                    ' rows 1 to ncols are the slopes, each in column 1.
                    ReDim bbb(ncols, 1)
                    For s = 1 To nrows
                        yy(s, 1) = a(s, 1)
                    Next s
                    lll = matmults(xploc1, yy, bbb)
                    If lll <> 0 Then
                        errnum = 5
                        GoTo DataCheckerErrors
                    End If
                    Return 0
            End Select

            ' WAITING LINE MODELS
        ElseIf yext = "WAI" Then
            ' Waiting-line inputs are read from column 1: row 2 is the arrival rate, row 3 the
            ' service rate and row 4 the number of servers.
            arate = a(2, 1)
            srate = a(3, 1)
            servers = a(4, 1)
            If arate = 0 Then
                emes1 = "The arrival rate must be greater than 0."
                errnum = 1
                GoTo DataCheckerErrors
            End If
            If srate = 0 Then
                emes1 = "The service rate must be greater than 0."
                errnum = 2
                GoTo DataCheckerErrors
            End If

            ' Single-server submodels 1 to 4 need a service rate strictly above the arrival rate.
            ' Example: arrival 5 and service 5 fails.
            If submodel = 1 Or submodel = 2 Or submodel = 3 Or submodel = 4 Then
                If srate <= arate Then
                    emes1 = "The service rate must be strictly greater than the arrival rate."
                    errnum = 3
                    GoTo DataCheckerErrors
                End If
                ' Erlang submodel 4 also needs its k, taken from row 5, to be nonzero.
                If submodel = 4 And a(5, 1) = 0 Then
                    emes1 = "The k for the Erlang-k distribution must be greater than 0"
                    errnum = 6
                    GoTo DataCheckerErrors
                End If
            ElseIf submodel = 5 Or submodel = 9 Then
                ' Submodels 5 and 9 accept between 1 and 30 servers.
                If servers = 0 Then
                    emes1 = "The number of servers must be greater than 0."
                    errnum = 4
                    GoTo DataCheckerErrors
                End If
                If servers > 30 Then
                    emes1 = "The number of servers must be less than or equal to 30."
                    errnum = 5
                    GoTo DataCheckerErrors
                End If
                emes2 = emes3 & emes4 & emes5 & " rate"
                If submodel = 5 Then
                    emes2 = "system " & emes2
                End If
                ' Submodel 5 compares the arrival rate with the total capacity, service rate times
                ' servers. Example: arrival 10, service 4 and 2 servers gives 10 >= 8 and fails,
                ' while 3 servers gives 12 and passes.
                If submodel = 5 And arate >= srate * servers Then
                    emes1 = "The system service rate must be greater than the arrival rate where the system service rate is given by the product of the service rate * number of servers."
                    errnum = 5
                    GoTo DataCheckerErrors
                End If
            ElseIf submodel = 6 Or submodel = 7 Then 'finite waiting line
                ' Finite-queue submodels 6 and 7 keep the 1 to 30 server bound. They also read the
                ' maximum system size from row 5.
                If servers = 0 Then
                    emes1 = "The number of servers must be greater than 0."
                    errnum = 4
                    GoTo DataCheckerErrors
                End If
                If servers > 30 Then
                    emes1 = "The number of servers must be less than or equal to 30."
                    errnum = 5
                    GoTo DataCheckerErrors
                End If
                k = a(5, 1)
                If k = 0 Then
                    emes1 = "Maximum system size must be greater than 0"
                    errnum = 11
                    GoTo DataCheckerErrors
                End If
                ' The system size must lie between 1 and 90, and the number of servers may not
                ' exceed it. Example: 3 servers with size 2 fails.
                If k > 90 Then
                    emes1 = "We require that system size <= 90"
                    errnum = 12
                    GoTo DataCheckerErrors
                End If
                If servers > k Then
                    emes1 = "We require that # servers <= system size"
                    errnum = 13
                    GoTo DataCheckerErrors
                End If
            End If

            ' Finite-population submodels 8 and 9 read the population from row 5, and it must lie
            ' between 1 and 30. Submodel 9 reaches this block after its server checks above, so
            ' row 5 acts as the population there.
            If submodel = 8 Or submodel = 9 Then
                popsize = a(5, 1)
                If popsize = 0 Then
                    emes1 = "Population size must be greater than 0"
                    errnum = 6
                    GoTo DataCheckerErrors
                End If
                If popsize > 30 Then
                    emes1 = "We require that the population size be no more than 30"
                    errnum = 6
                    GoTo DataCheckerErrors
                End If
                If servers > popsize Then
                    emes1 = "We require that # servers < population size"
                    errnum = 7
                    GoTo DataCheckerErrors
                End If
            End If
            Return 0

            'INVENTORY MODELS
        ElseIf yext = "INV" Then
            'these data checks are for the basic inventory model
            If submodel = 7 Then
                ' Inventory submodel 7 needs a nonzero lead time in row 4, unless Render is set.
                If a(4, 1) = 0 And Render = False Then
                    emes1 = "The lead time can not be 0"
                    errnum = 30
                    GoTo DataCheckerErrors
                End If


            ElseIf submodel >= 9 Then 'mutli-row
                Dim multiRow As Integer = 1
            ElseIf submodel = 8 Then 'mutli-row
                ' Submodel 8 takes its probabilities from column 2 starting at row 7, and they
                ' must total 1 within 0.01. Submodels 9 and above get no checks at all.
                sum2 = 0
                For y = 7 To nrows
                    sum2 = sum2 + a(y, 2)
                Next y
                If abs(sum2 - 1) > 0.01 Then
                    emes1 = "The probabilities do not sum to 1."
                    errnum = 30
                    GoTo DataCheckerErrors
                End If
                If a(4, 1) = 0 Then
                    emes1 = "The number of orders must be strictly greater than 0."
                    errnum = 30
                    GoTo DataCheckerErrors
                End If
            ElseIf submodel = 6 Then 'multi-row
                sumvol = 0
                For r = 1 To nrows
                    ' In submodel 6 a row may have zero volume or zero cost, but not both.
                    If a(r, 1) = 0 And a(r, 2) = 0 Then
                        emes1 = yrname(r) & " has no volume and no cost."
                        errnum = 10
                        GoTo DataCheckerErrors
                    End If
                    ' Dollar volume is column 1 times column 2 summed over the rows. Example: 100
                    ' x 2 + 0 x 5 = 200, which is nonzero and passes.
                    sumvol = sumvol + a(r, 1) * a(r, 2)
                Next r
                If sumvol = 0 Then
                    emes1 = "The total dollar volume is 0. This is not allowed since this is what we base the priorities on."
                    errnum = 11
                    GoTo DataCheckerErrors
                End If
            ElseIf submodel <= 5 Then 'basic inventory model
                ' Basic models, submodels up to 5, read annual demand from row 1 and setup cost
                ' from row 2. Both are kept in shared variables for later use.
                dem = a(1, 1)
                If dem = 0 Then
                    emes1 = "The demand must be positive."
                    errnum = 1
                    GoTo DataCheckerErrors
                End If
                ABPOMQM5.s = a(2, 1)
                If ABPOMQM5.s = 0 Then
                    emes1 = "The setup cost must be positive."
                    If minmaxtog = 2 Then
                        emes1 = emes1 & " If you only need to compute the reorder point then enter any number for the setup and holding costs."
                    End If
                    errnum = 2
                    GoTo DataCheckerErrors
                End If

                ' The default unit price is column 1 of the row whose index equals the grid's
                ' RowCount. Submodel 1 reads it from row 4 instead, and submodel 5 reads the first
                ' discount price in row 6, column 3.
                unitprice = a(dataform.Problem.RowCount, 1)
                If submodel = 1 Then
                    unitprice = a(4, 1)
                End If
                ' For quantity discounts, rows 6 to nrows hold the ranges. Column 1 is the lower
                ' quantity, column 2 the upper quantity and column 3 the price, and row 6 is
                ' labelled range 1.
                If submodel = 5 Then
                    unitprice = a(6, 3)
                    'first column is quantity
                    'See if all prices are zero. If so, there was a problem in the newer version of the program
                    'and you should input prices.
                    For r = 6 To nrows
                        ' One positive price anywhere is enough to move on to the range checks.
                        If a(r, 3) > 0 Then GoTo go3
                    Next r
                    emes1 = "All prices are $0 - fix them"
                    errnum = 9
                    GoTo DataCheckerErrors
go3:
                    ' Neighbouring ranges must not overlap, must not leave a gap larger than 1,
                    ' and must not rise in price. Example: 1 to 999 at 5 followed by 1000 to 1999
                    ' at 4.8 passes all three tests.
                    For r = 6 To nrows - 1
                        If a(r, 2) > a(r + 1, 1) Then
                            emes1 = "The price ranges are inconsistent. The upper quantity for range" _
                            & Str(r - 5) & "is greater than the lower quantity for the next range."
                            errnum = 9
                            GoTo DataCheckerErrors
                        ElseIf abs(a(r, 2) - a(r + 1, 1)) > 1 Then
                            emes1 = "The price ranges are inconsistent. There is a gap between range" & Str(r - 5) & " and the next range."
                            errnum = 9
                            GoTo DataCheckerErrors
                        ElseIf a(r, 3) < a(r + 1, 3) Then
                            emes1 = "The prices increase from range" & Str(r - 5) & " to the next range."
                            errnum = 9
                            GoTo DataCheckerErrors
                        End If
                    Next r
                End If
                ' The holding cost is read as cell text rather than as a number from a, so that a
                ' trailing % sign and a decimal comma can be detected.
                h_string = dataform.Problem.Item(1, 2).Value  'get the value of the holding cost
                ' The first comma is swapped for a period using leftx and rightx. Example: "0,25"
                ' becomes "0.25" and ",5" becomes ".5".
                m = InStr(h_string, ",")
                q = Len(h_string)
                If m = 1 Then
                    h_string = "." & rightx(h_string, q - 1)
                ElseIf m > 1 Then
                    h_string = leftx(h_string, m - 1) & "." & rightx(h_string, q - m)
                End If
                value_string = h_string
                ' A % sign is stripped before Val. The grid cell in row 3, column 1 is made
                ' negative as the percentage marker for later code.
                q = InStr(h_string, "%")
                If q > 0 Then
                    h_string = leftx(h_string, q - 1)
                    'this is a negative number since it is a percentage of the price, 
                    'so make the cell negative so that the program knows it is a percentage
                    'because otherwise it could be a possitive number in cell 4,1
                    'or 5,1, which are not the correct cells for the holding cost
                    a(3, 1) = -abs(a(3, 1))
                End If
                ' This zero test runs before any percentage conversion, so "0%" is reported as a
                ' zero holding cost.
                h = Val(h_string)
                If h = 0 Then
                    emes1 = "The holding cost must be positive."
                    If minmaxtog = 2 Then
                        emes1 = emes1 & " If you only need to compute the reorder point then enter any number for the setup and holding costs."
                    End If
                    errnum = 3
                    GoTo DataCheckerErrors
                End If
                ' value_string still has its % sign, so a percentage becomes that share of the
                ' unit price. Example: "20%" with a price of 50 gives h = 10.
                s = InStr(value_string, "%")
                If s > 0 Then
                    h = (Val(leftx(value_string, s - 1)) * unitprice) / 100
                End If
                ' h can only be zero at this point after a percentage conversion against a zero
                ' price.
                If h = 0 Then
                    emes1 = "The holding cost is a percent of the price but the price is 0."
                    errnum = 4
                    GoTo DataCheckerErrors
                End If
                ' Both values are reset, so for models without production the p > d test below can
                ' never fire.
                pinv = 0
                dlittle = 0
                ' Production models 2 and 4 need a production rate in row 4. The daily demand
                ' comes either from annual demand divided by days per year in row 5, or from the
                ' daily rate in row 6 when days per year is zero.
                If submodel = 2 Or submodel = 4 Then
                    pinv = a(4, 1)
                    If pinv = 0 Then
                        emes1 = "The daily production rate must be strictly positive. "
                        errnum = 15
                        GoTo DataCheckerErrors
                    End If
                    If a(5, 1) = 0 Then
                        If a(6, 1) > 0 Then
                            dlittle = a(6, 1)
                            GoTo godl
                        End If
                        emes1 = "The daily demand rate must be strictly positive. Enter a value for days per year or for daily rate."
                        errnum = 5
                        GoTo DataCheckerErrors
                    End If
                    ' When both are given they must agree exactly. Example: demand 1000 over 250
                    ' days gives d = 4, so a daily rate of 4 passes and 5 stops with code 6.
                    dlittle = a(1, 1) / a(5, 1)
                    If a(6, 1) > 0 And a(6, 1) <> dlittle Then
                        emes1 = "Something is inconsistent in data. The daily demand rate multiplied by the days per year does not equal the annual demand rate. You probably want to set either the days per year to 0 or the daily demand rate to zero."
                        errnum = 6
                        GoTo DataCheckerErrors
                    End If
                End If
godl:
                ' Production must strictly outrun demand. Example: p = 4 with d = 4 fails.
                If pinv > 0 And pinv <= dlittle Then
                    emes1 = "The daily production rate (p) must be larger than the daily demand rate(d)."
                    errnum = 7
                    GoTo DataCheckerErrors
                End If

                ' Submodel 1 with minmaxtog 2 applies the same agreement test. If days per year is
                ' zero it needs a positive daily rate instead.
                If submodel = 1 And minmaxtog = 2 Then
                    If a(5, 1) > 0 Then
                        dlittle = a(1, 1) / a(5, 1)
                        If a(6, 1) > 0 And a(6, 1) <> dlittle Then
                            emes1 = "Something is inconsistent in data. The daily demand rate multiplied by the days per year does not equal the annual demand rate. You probably want to set either the days per year to 0 or the daily demand rate to zero."
                            errnum = 6
                            GoTo DataCheckerErrors
                        End If
                    ElseIf a(6, 1) = 0 Then
                        emes1 = "Set the days per year or the daily demand rate to a positive number"
                        errnum = 9
                        GoTo DataCheckerErrors
                    End If
                End If

            End If
            Return 0

            'MATRIX MULTIPLICATION
        ElseIf yext = "MAT" Then
            If Eldavex Then

                ' The Eldavex branch works on the krm arrays instead of a. The first method items
                ' are the products, and each needs some demand across krm columns 7 onward. Chr(64
                ' + l) labels the items, so l = 1 is A.
                For l = 1 To method
                    sum2 = 0
                    For x = 1 To ncols - 6
                        sum2 = sum2 + krm(l, 6 + x)
                    Next x
                    If sum2 = 0 Then
                        emes1 = "There are no demands for one of the products -  Product " + Chr(64 + l)
                        errnum = 1001
                        GoTo DataCheckerErrors
                    End If
                Next l

                ' Only dependent items that actually appear in krmUsage must have a lead time, and
                ' they must also have the parameter their policy needs in krm column 5. Policy 1
                ' needs a number of periods and policy 2 an order quantity.
                For l = method + 1 To 20
                    sum3 = 0
                    For x = 1 To ncols - 6
                        sum3 = sum3 + krmUsage(l, x)          'check if product is used in the bill of materials
                    Next

                    If sum3 <> 0 Then
                        If krm(l, 2) = 0 Then
                            emes1 = "There is no lead time for one of the dependent items -  Item " + Chr(64 + l)
                            errnum = 1002
                            GoTo DataCheckerErrors
                        End If

                        If krmPolicy(l) = 1 And krm(l, 5) = 0 Then
                            emes1 = "You have asked for POQ for one of the products but not given the number of periods. - Product " + Chr(64 + l)
                            errnum = 1003
                            GoTo DataCheckerErrors
                        End If

                        If krmPolicy(l) = 2 And krm(l, 5) = 0 Then
                            emes1 = "You have asked for FOQ for one of the products but not given the order quantity. - Product " + Chr(64 + l)
                            errnum = 1004
                            GoTo DataCheckerErrors
                        End If
                    End If
                Next
                ' Exit Function gives False here. On a failure in this branch, the shared exit
                ' also shows the mrpKRM form.
                Exit Function

            Else
                ' Each bill-of-materials row uses column 1 for the level, 2 for lead time, 3 for
                ' usage, 4 for inventory, 5 for lot size and 6 for minimum quantity.
                mess1 = "There is a problem with the bill of materials at item "
                For x = 1 To nrows
                    tim = a(x, 2)   'lead time
                    ' In this branch Eldavex is False, so every row, end items included, needs a
                    ' lead time of at least 1.
                    If tim < 1 And (a(x, 1) > 0 Or Eldavex = False) Then    'value is 0 for end-item
                        emes1 = mess1 & yrname(x) & ". It has a lead time of zero"
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                    mult = a(x, 3) 'usage factor
                Next x
                ' levlast starts at -1, so the first row must be level 0. After that, each row may
                ' go at most one level deeper than the row before it. Example: levels 0, 1, 2, 1
                ' pass, while 0, 2 fails.
                levlast = -1
                For x = 1 To nrows
                    levelx = a(x, 1)
                    If levelx > (levlast + 1) Then
                        emes1 = mess1 & yrname(x)
                        emes1 = emes1 & ". It is more than one level below its parent. End items should be level 0."
                        errnum = 3
                        GoTo DataCheckerErrors
                    Else
                        levlast = levelx
                    End If
                    If a(x, 3) = 0 Then 'usage = 0
                        emes1 = mess1 & yrname(x)
                        emes1 = emes1 & ". It is has a usage factor of 0."
                        ' A zero usage on an end item is repaired rather than rejected. The grid
                        ' cell uses row x-1 because the grid rows start at 0 while a starts at 1.
                        ' Zero usage below level 0 stops with code 3.
                        If a(x, 1) = 0 Then
                            emes1 = emes1 & " Since this item is an end item (level 0) we are " &
                                "resetting its usage to 1."
                            a(x, 3) = 1
                            dataform.Problem.Item(3, x - 1).Value = 1
                            MsgBox(emes1, , msgTitle)
                        Else
                            errnum = 3
                            GoTo DataCheckerErrors
                        End If
                    End If
                Next
                ' An item whose name appears in more than one place must share its lead time
                ' everywhere. Lot size and minimum quantity must also match unless both copies are
                ' 1 or less. Example: lot sizes 0 and 1 pass, while 0 and 50 fail.
                For x = 2 To nrows
                    n = yrname(x)   'check if name of item x is the same as the name of any other item y where y < x
                    For y = 1 To x - 1
                        If n = yrname(y) Then   'if itme names are the same
                            If a(x, 2) <> a(y, 2) Then  'if lead times are different
                                emes1 = mess1 & yrname(x) & ". It has different lead times in different places."
                                errnum = 4
                                GoTo DataCheckerErrors
                            End If
                            If a(x, 5) <> a(y, 5) And (a(x, 5) > 1 Or a(y, 5) > 1) Then 'if lot sizes are different
                                emes1 = mess1 & yrname(x) & ". It has different lot sizes in different places."
                                errnum = 5
                                GoTo DataCheckerErrors
                            End If
                            If a(x, 6) <> a(y, 6) And (a(x, 6) > 1 Or a(y, 6) > 1) Then 'if minimum quantities are different
                                emes1 = mess1 & yrname(x) & ". It has different ,minimum quantities in different places."
                                errnum = 4
                                GoTo DataCheckerErrors
                            End If
                            ' Inventory only has to match when both copies are at least 1, so an
                            ' item can hold its stock in one place and show zero in the others.
                            If a(x, 4) <> a(y, 4) And (a(x, 4) >= 1 And a(y, 4) >= 1) Then 'if inventory is different
                                emes1 = mess1 & yrname(x) & ". It has different inventory quantities that are greater than 0 in two or more places."
                                errnum = 7
                                GoTo DataCheckerErrors
                            End If
                        End If

                    Next y
                Next x
                Return 0
            End If

            'PRODUCTION FUNCTION
        ElseIf yext = "PRD" Then
            ' In the production-function model, row 1 holds the outputs and rows 2 onward hold the
            ' inputs. Every cell from column 2 on must be nonzero.
            For x = 2 To ncols
                If a(1, x) = 0 Then
                    emes1 = "The value for an output is 0. All outputs must have values strictly greater than 0."
                    errnum = 1
                    GoTo DataCheckerErrors
                End If
                For y = 2 To nrows
                    If a(y, x) = 0 Then
                        emes1 = "The value for one of the inputs(" & yrname(y) & " in " & ycname(x) &
                            ") is 0. All inputs must have values strictly greater than 0."
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                Next y
            Next
            ' The $/unit column 1 must be either all zero or all positive across the input rows.
            ' Each row is compared with row 2.
            For x = 3 To nrows
                If (a(2, 1) > 0 And a(x, 1) = 0) Or (a(2, 1) = 0 And a(x, 1) > 0) Then
                    emes1 = "Your $/unit column is inconsistent. Some inputs have values greater than 0 while others are 0."
                    errnum = 2
                    GoTo DataCheckerErrors
                End If
            Next x
            Return 0

            ' PROJECT MANAGEMENT CHECK
        ElseIf yext = "PRO" Then
            ' Project model option 1 only runs networkRoutines in mode 0 and then goes on to the
            ' submodel checks.
            Select Case minmaxtog
                Case 1 'cpm-cost
                    networkRoutines(0, -1, nrows, errorfound)
                    If errorfound Then GoTo restoreMouse
                Case 2 'cpm
                    ' Option 2 runs networkRoutines in mode 1 and rejects activities whose start
                    ' and end nodes are equal.
                    networkRoutines(1, -1, nrows, errorfound)
                    If errorfound Then GoTo restoreMouse
                    For x = 1 To nrows
                        If a(x, 1) = a(x, 2) Then
                            emes1 = "The start and end nodes are not allowed to be equal"
                            emes1 = emes1 & "See activity" & Str(x)
                            errnum = 13
                            GoTo DataCheckerErrors
                        End If
                    Next x
                    ' This jump returns straight away, so option 2 never reaches the submodel
                    ' checks below. The result is False unless networkRoutines set errorfound.
                    GoTo restoreMouse
            End Select

            'CPM - CRITICAL PATH ANALYSIS
            Select Case submodel
                Case 2
                    For x = 1 To nrows
                        ' Submodel 2 needs the three time estimates in columns 3, 4 and 5 to be
                        ' non-decreasing. Example: 2, 4, 3 fails.
                        If a(x, 3) > a(x, 4) Or a(x, 4) > a(x, 5) Then
                            emes1 = "Your tasks times are not in the right order for " & yrname(x)
                            errnum = 13
                            GoTo DataCheckerErrors
                        End If
                    Next x
                Case 3
                    'STANDARD CRITICAL PATH ANALYSIS
                    For x = 1 To nrows
                        ' Crashing submodel 3 needs crash time (column 7) no greater than regular
                        ' time (column 6). It also needs crash cost (column 9) no less than
                        ' regular cost (column 8).
                        If a(x, 7) > a(x, 6) Then
                            emes1 = yrname(x) & ": Your crash time is greater than your regular time."
                            errnum = 20
                            GoTo DataCheckerErrors
                        ElseIf a(x, 9) < a(x, 8) Then
                            emes1 = yrname(x) & ": Your crash cost is less than your regular cost."
                            errnum = 25
                            GoTo DataCheckerErrors
                        End If
                    Next x
                    Return 0
            End Select
            Return 0

            'quality control CHECK
        ElseIf yext = "QUA" Then
            Select Case submodel
                Case 7
                    ' Quality submodel 7 needs the upper tolerance in row 1 strictly above the
                    ' lower one in row 2.
                    If a(1, 1) <= a(2, 1) Then
                        emes1 = "Upper tolerance must be greater than the lower tolerance"
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                Case 1
                    ' Acceptance sampling needs an AQL and an LTPD in the range (0, 1], with the
                    ' LTPD strictly greater than the AQL.
                    If a(1, 1) <= 0 Then
                        emes1 = "The AQL must be positive."
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                    If a(1, 1) > 1 Then
                        emes1 = "The AQL is a probability. It must be between 0 and 1."
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                    If a(2, 1) <= 0 Then
                        emes1 = "The LTPD must be positive."
                        errnum = 2
                        GoTo DataCheckerErrors
                    End If
                    If a(2, 1) > 1 Then
                        emes1 = "The LTPD is a probability. It must be between 0 and 1."""
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                    If a(2, 1) <= a(1, 1) Then
                        emes1 = "The LTPD must be greater than the AQL."
                        errnum = 3
                        GoTo DataCheckerErrors
                    End If
                    ' The index into ctable combines rows 3 and 4 as 3*(row 3 - 1) + row 4.
                    ' Example: 2 and 1 give index 4. An index outside 1 to 6 raises an index
                    ' error, which goes to unexpectedError.
                    c = 3 * (a(3, 1) - 1) + a(4, 1)
                    k = a(2, 1) / a(1, 1)
                    Dim ctable(6) As Object
                    ctable(1) = 1.521
                    ctable(2) = 1.596
                    ctable(3) = 1.743
                    ctable(4) = 1.691
                    ctable(5) = 1.775
                    ctable(6) = 1.938
                    c = 3 * (a(3, 1) - 1) + a(4, 1)
                    ' The ratio LTPD/AQL is compared with the table entry picked by that index,
                    ' and a ratio below it stops with code 4.
                    If k < ctable(c) Then
                        emes1 = "c is greater than 49 and this program does not go that high. " _
                         & "Check the ratio of the LTPD/AQL."
                        errnum = 4
                        GoTo DataCheckerErrors
                    End If
                Case 2
                    ' Alpha in row 3 may not exceed 0.1. For beta the bound is 0.1000001, so a
                    ' value stored as slightly above 0.1 still passes.
                    If a(3, 1) > 0.1 Then
                        emes1 = "The maximum allowable value for alpha is .1"
                        errnum = 3
                        GoTo DataCheckerErrors
                    End If
                    If a(4, 1) > 0.1000001 Then
                        emes1 = "The maximum allowable value for beta is .1"
                        errnum = 3
                        GoTo DataCheckerErrors
                    End If
                    ' The two means in rows 1 and 2 must differ by at least 0.00001.
                    meandiff = abs(a(1, 1) - a(2, 1))
                    If meandiff < 0.00001 Then
                        emes1 = "Not enough difference between means."
                        errnum = 5
                        GoTo DataCheckerErrors
                    End If
                    ' The standard deviation is stored in shared sigma before its lower bound of
                    ' 0.00001 is tested.
                    sigma = a(5, 1)
                    If sigma < 0.00001 Then
                        emes1 = "Standard deviation is too small."
                        errnum = 6
                        GoTo DataCheckerErrors
                    End If
                ' Sample size n in row 3 must be positive, and the critical value in row 4 may not
                ' exceed it.
                Case 3
                    'variables control charts
                    'mu = A; sigma = B; n = C; c = d
                    If a(3, 1) <= 0 Then
                        emes1 = " The sample size, n, must be positive"
                        errnum = 7
                        GoTo DataCheckerErrors
                    ElseIf a(3, 1) < a(4, 1) Then
                        emes1 = " The critical value, sqc_c can not be larger than the sample size, n"
                        errnum = 8
                        GoTo DataCheckerErrors
                    End If
                Case 4, 5, 6
                    ' The sample size comes from the top spinner, but it is only required when
                    ' that spinner's frame is visible.
                    If value1 = 0 And Frames4.Visible Then
                        emes1 = "The sample size must be positive."
                        errnum = 5
                        GoTo DataCheckerErrors
                    End If
                    If submodel = 4 Then
                        For s = 1 To nrows
                            sump = a(s, 1)
                            ' For the p-chart, submodel 4, no sample may report more defects than
                            ' the sample size.
                            If sump > value1 Then
                                emes1 = "The number of defects in sample" & Str(s) & " is greater than sample size"
                                errnum = 6
                                GoTo DataCheckerErrors
                            End If
                        Next s
                        ' A single row must hold the centre line as a fraction, so a value of 1 or
                        ' more there is rejected.
                        If nrows = 1 And a(1, 1) >= 1 Then
                            emes1 = "Enter the center line for the chart. That is, the average percentage. This must be a number between 0 and 1."
                            errnum = 7
                            GoTo DataCheckerErrors
                        End If
                        ' The second spinner holds the centre line, and any value outside 0 to 1
                        ' stops with code 8.
                        If value2 < 0 Or value2 > 1 Then
                            emes1 = "For a p-chart the center line must be a percentage. That is, it must be between 0 and 1. The number you have entered (above the data) is outside of this range."
                            errnum = 8
                            GoTo DataCheckerErrors
                        End If
                    End If
            End Select
            Return 0

            'RELIABILITY CHECK
        ElseIf yext = "REL" Then
            If submodel <= 3 Then
                ' Reliability submodels up to 3 check a square block of rows 1 to nrows and
                ' columns 1 to nrows. Every cell must lie between 0 and 1.
                For x = 1 To nrows
                    For l = 1 To nrows
                        If a(x, l) < 0 Or a(x, l) > 1 Then
                            emes1 = "All values must be probabilities between 0 and 1"
                            errnum = 1
                            GoTo DataCheckerErrors
                        End If
                    Next l
                Next x
            ElseIf submodel = 4 Or submodel = 5 Then
                ' Submodels 4 and 5 read three parameters from rows 1 to 3 of column 1, and
                ' exactly one must be zero because it is the value to compute. Example: 0.9, 100,
                ' 0 passes the first pair test below, while all three nonzero stops with code 76.
                If a(1, 1) * a(2, 1) * a(3, 1) > 0 Then
                    emes1 = "One of the 3 parameters must be set to zero. " _
                            & "This is the value that will be computed"
                    errnum = 76
                    GoTo DataCheckerErrors
                End If
                If a(1, 1) * a(2, 1) > 0 Then
                    GoTo relDone
                End If
                If a(1, 1) * a(3, 1) > 0 Then
                    GoTo relDone
                End If
                If a(3, 1) * a(2, 1) > 0 Then
                    GoTo relDone
                End If

                ' Reached only when no pair of parameters has a positive product, meaning at least
                ' two are zero.
                emes1 = "Two of the 3 parameters must be nonzero. "
                errnum = 76
                GoTo DataCheckerErrors
relDone:
            End If
            Return 0

            ' STATISTICS CHECK
        ElseIf yext = "STA" Then
            If submodel = 2 Then
                ' Statistics submodel 2 needs a positive standard deviation in row 2. With
                ' minmaxtog 1, row 3 is a probability that may not exceed 1.
                stdev = a(2, 1)
                If stdev <= 0 Then
                    emes1 = "The standard deviation must be strictly greater than 0"
                    errnum = 2
                    GoTo DataCheckerErrors
                ElseIf minmaxtog = 1 And a(3, 1) > 1 Then
                    emes1 = "This is a probability and must be between 0 and 1"
                    errnum = 3
                    GoTo DataCheckerErrors
                End If
            ElseIf minmaxtog >= 2 Then
                ' Column 2 holds frequencies when minmaxtog is 2 and probabilities when it is 3.
                sum2 = 0
                For x = 1 To nrows
                    If minmaxtog = 3 And a(x, 2) > 1 Then
                        emes1 = "This is supposed to be a probability distribution and you have a probability greater than 1 in row" & Str(x)
                        errnum = 2
                        GoTo DataCheckerErrors

                    ElseIf minmaxtog = 2 And a(x, 2) <> Int(a(x, 2)) Then
                        ' noFreq makes the non-integer warning appear at most once per call,
                        ' however many rows are fractional.
                        If Not noFreq Then
                            MsgBox("WARNING: This is supposed to be a frequency table. All of the numbers generally are integers but you have a noninteger in row" & Str(x) & ". Non integers are okay if they represent hundreds or thousands or millions. For example, if by 3.2 you mean 3.2 million.", , msgTitle)
                            noFreq = True
                        End If
                    End If
                    sum2 = sum2 + a(x, 2)
                Next x

                ' A frequency table must total more than 1, and a probability table must total
                ' within 0.01 of 1. Example: frequencies 0 and 1 fail, and probabilities 0.5 and
                ' 0.49 pass.
                If sum2 = 0 Or (sum2 = 1 And minmaxtog = 2) Then
                    If minmaxtog = 2 Then
                        emes1 = "The total frequency is zero or 1. It must be GREATER than 1."
                    Else
                        emes1 = "The sum of the probabilities is zero. It must be 1."
                    End If
                    errnum = 2
                    GoTo DataCheckerErrors
                ElseIf abs(sum2 - 1) > 0.01 And minmaxtog = 3 Then
                    emes1 = "This is supposed to be a probability distribution but the probabilities do not sum to 1."
                    errnum = 2
                    GoTo DataCheckerErrors
                End If
            End If

            Return 0

            ' SIMULATION CHECK
        ElseIf yext = "SIM" Then
            ' The top spinner holds the number of trials, and zero stops the simulation check.
            If value1 = 0 Then
                emes1 = "You have no trials scheduled. Enter the number of trials in the top scrollbar/text combination box."
                errnum = 1
                GoTo DataCheckerErrors
            End If
            sum2 = 0
            ' Frequencies are summed over the category rows, as slvsimout does.
            For x = 1 To nrows
                sum2 = sum2 + a(x, 2)
            Next x
            ' The category frequencies must total at least something nonzero.
            If sum2 = 0 Then
                emes1 = "The total frequency is zero. It must be at least 1."
                errnum = 2
                GoTo DataCheckerErrors
            End If
            ' Methods 2 and 3 also need a nonzero selection in the second spinner. Other methods
            ' fall through to Exit Function and pass.
            If method = 2 Or method = 3 Then
                'test queue line and inventory part of simulation program
                If value2 = 0 Then
                    emes1 = "You must pick a row or column GREATER than 0"
                    errnum = 13
                    GoTo DataCheckerErrors
                End If
                Return 0
            End If

            ' LOCATION PROBLEM CHECK
        ElseIf yext = "LOC" Then
            ' Location submodels 1 to 3 need the weights in column 1 to have a nonzero total.
            If submodel >= 1 And submodel < 4 Then
                sum2 = 0
                For x = 1 To nrows
                    sum2 = sum2 + a(x, 1)
                Next x
                If sum2 = 0 Then
                    emes1 = "The weights add to 0. If you want equal weights place the same number in each cell. You may want to place a one in the first weight and then use the copy down option from edit or the toolbar."

                    errnum = 11
                    GoTo DataCheckerErrors
                End If
                Return 0
            End If

            ' BALANCING PROBLEM CHECK
        ElseIf yext = "BAL" Then
            ' With extraOpts1 checked, the text box holds the cycle time itself.
            If extraOpts1.Checked Then
                cycleTime = Val(cycleText2.Text)
                If cycleTime = 0 Then
                    emes1 = "The cycle time is zero."
                    errnum = 20
                    GoTo DataCheckerErrors
                End If
                cyctime = cycleTime
            Else
                ' Otherwise the text box holds available time. It is converted to a cycle time
                ' using the unit codes for cycle time and task time and the number of units.
                cycleTime = Val(cycleText2.Text)
                If cycleTime = 0 Then
                    emes1 = "The time is zero."
                    errnum = 21
                    GoTo DataCheckerErrors
                End If
                tdif = albcyctimeunit - albtasktimeunit
                If albunits = 0 Then
                    emes1 = "The number of units in the cycle time computation box above the data is zero."
                    errnum = 21
                    GoTo DataCheckerErrors
                End If
                ' Each step of difference between the two unit codes scales the time by 60.
                ' Example: a time of 8 with a difference of 1 and 96 units gives 8 x 60 / 96 = 5.
                ' The result is left in shared cyctime.
                cyctime = cycleTime * 60 ^ tdif / albunits
            End If
            numrows = nrows
            max2 = 0
            sum2 = 0
            ' The longest task so far is tracked, and the first time it exceeds cyctime the check
            ' stops and names that task.
            For x = 1 To numrows
                If a(x, 1) > max2 Then
                    max2 = a(x, 1)
                    maxcount = x
                End If
                sum2 = sum2 + a(x, 1)
                If max2 > cyctime Then
                    emes1 = "Cycle time = " & Str(cyctime) & " which is < time for task named " & yrname(maxcount) & " time of" & Str(a(maxcount, 1))
                    errnum = 22
                    GoTo DataCheckerErrors
                End If
            Next x
            ' A zero total of task times is rejected before networkRoutines in mode 0 checks the
            ' precedence data.
            If sum2 = 0 Then
                emes1 = "The task times sum to 0."
                errnum = 23
                GoTo DataCheckerErrors
            End If
            networkRoutines(0, -1, nrows, errorfound)
            If errorfound Then GoTo restoreMouse
            Return 0

            'LAYOUT PROBLEM CHECK
        ElseIf yext = "LAY" Then
            ' Column 0 holds an optional fixed room number for each department, and ycname holds
            ' the room names. No two departments may name the same nonblank room, and a name of
            ' "--" counts as blank.
            For y = 1 To nrows - 1
                If a(y, 0) > 0 And a(y, 1) < nrows Then
                    yyy = (LTrim(RTrim(ycname(a(y, 0)))))
                End If
                If Len(yyy) = 0 Or yyy = "--" Then
                    GoTo L90
                End If
                For x = y + 1 To nrows
                    ' Later rows with no fixed room or a blank room name are skipped, so they
                    ' never count as a duplicate.
                    If a(x, 0) <= 0 Then
                        GoTo L100
                    End If
                    xxx = LTrim(RTrim(ycname(a(x, 0))))
                    If Len(xxx) = 0 Or xxx = "--" Then
                        GoTo L100
                    End If
                    If yyy = xxx Then
                        emes1 = "The room for " & yrname(y) & " and " & yrname(x) & " are the same"
                        errnum = 7
                        GoTo DataCheckerErrors
                    End If
L100:           Next x
L90:        Next y
            ' The fixed-assignment arrays are re-created, and so start cleared, on every call.
            ReDim ifixproc(ncols)
            ReDim room(ncols)
            ReDim proc(ncols)
            ' Only the first nrows/2 rows are read here, and each fixed room must be below
            ' nrows/2. Example: with 8 rows, rows 1 to 4 are read and a room of 3 is recorded in
            ' both directions, while 4 is rejected.
            For s = 1 To nrows / 2
                y = a(s, 0)
                If y > 0 Then
                    If y < nrows / 2 Then
                        ifixproc(s) = y
                        room(s) = y
                        proc(y) = s
                    Else
                        emes1 = "Something is wrong with the fixed room for  " & yrname(y)
                        errnum = 8
                        GoTo DataCheckerErrors
                    End If
                End If
            Next s
            Return 0

            'LEARNING CURVE PROBLEM CHECK
        ElseIf yext = "LEA" Then
            ' Row 5 is read both as the coefficient and as the time for the last unit, and which
            ' meaning applies depends on submodel. Row 2 is the base unit, row 3 its time and row
            ' 4 the last unit number.
            coef = a(5, 1)
            ibase = CInt(a(2, 1))
            tbase = a(3, 1)
            xlast = a(4, 1)
            tlast = a(5, 1)
            coef = a(5, 1)
            ' The checks run in order and stop at the first failure. Submodel 2 needs a last-unit
            ' time between 0 and the base time. Submodel 1 needs a coefficient that is neither 0
            ' nor 1 or more. Example: base unit 1 at 100, last unit 8 at 51.2 passes submodel 2.
            If tbase = 0 Then
                emes1 = "The time for the base unit must be strictly greater than 0"
                errnum = 1
                GoTo DataCheckerErrors
            ElseIf xlast <= ibase Then
                emes1 = "The unit number of the last unit must be greater than the unit number of " _
                  & "the base unit"
                errnum = 2
                GoTo DataCheckerErrors
            ElseIf submodel = 2 And tlast >= tbase Then
                emes1 = "The time for the last unit must be less than the time for the base unit."
                errnum = 3
                GoTo DataCheckerErrors
            ElseIf submodel = 2 And tlast <= 0 Then
                emes1 = "The time for the last unit must be strictly greater than 0"
                errnum = 4
                GoTo DataCheckerErrors
            ElseIf submodel = 1 And coef = 0 Then
                emes1 = "The learning curve coefficient must be positive"
                errnum = 5
                GoTo DataCheckerErrors
            ElseIf submodel = 1 And coef >= 1 Then
                emes1 = "The learning curve coefficient must be strictly less than 1."
                errnum = 6
                GoTo DataCheckerErrors
            End If
            Return 0

            'COMBINED PRODUCTION SCHEDULING AND INVENTORY CONTROL
        ElseIf yext = "AGG" Then
            ' Column 1 is demand, column 2 regular capacity, column 3 overtime and column 4
            ' subcontracting.
            sum2 = 0
            sum1 = 0
            For x = 1 To nrows
                sum2 = sum2 + a(x, 2)
                sum1 = sum1 + a(x, 1)
            Next x
            ' The flag starts False on each call and is set only when regular capacity is missing
            ' and the method can treat it as unlimited.
            noRegTimeCapacity = False
            If sum2 = 0 Then
                ' Methods below 7 continue, treating regular capacity as unlimited after a
                ' message. The transportation method, 7 and above, needs explicit capacities.
                If method < 7 Then
                    emes1 = "You have no regular time capacity. We will assume that" _
                    & " regular time capacity is unlimited." & vbCr & vbCr _
                     & "Note that if the capacity is limited and the same in every " _
                     & "period you can enter the capacity in period 1 and then use EDIT, " _
                     & "COPY DOWN COLUMN to copy an entry to every element below it " _
                     & "or click on the copy down ("") button."
                    noRegTimeCapacity = True
                    MsgBox(emes1, , msgTitle)
                Else
                    'transportaiton method
                    emes1 = "You have no regular time capacity. For the transportation method you must enter capacities"
                    errnum = 1
                    GoTo DataCheckerErrors
                End If
            End If
            ' Method 5 needs every period's regular capacity to equal period 1's value.
            If method = 5 Then
                sum4 = a(1, 2)
                For x = 2 To nrows
                    If a(x, 2) <> sum4 Then
                        emes1 = "You have asked for constant regular time production but the " _
                        & "regular time capacities vary from period to period. They must all " _
                         & "be set the same. Place the constant production amount in the " _
                         & "first period and then use the EDIT, COPY DOWN COLUMN option " _
                         & "or button."
                        errnum = 1
                        GoTo DataCheckerErrors
                    End If
                Next x

                ' A zero total of overtime and subcontracting only warns, and the check goes on.
                z = 0
                For y = 1 To nrows
                    z = z + a(y, 3) + a(y, 4)
                Next y
                If z = 0 Then
                    MsgBox("You have asked for overtime and subcontracting to make up the " _
                                & "quantities that constant regular time can not satisfy but you have " _
                                & "no overtime or subcontracting capacity. The program will continue " _
                                & "but you may need to enter capacities for subcontracting or overtime. " _
                                 & "You can add a large number to insure that you have enough capacity.", , msgTitle)
                End If
            End If
            If submodel = 2 Then
                sum3 = 0
                For x = 1 To nrows
                    sum3 = sum3 + a(x, 1)
                Next x
                ' Capacity totals start from the value in row 8, column 7. The messages treat that
                ' value as initial inventory.
                sum5 = a(8, 7)
                For x = 1 To nrows
                    sum5 = sum5 + a(x, 2) + a(x, 3) + a(x, 4)
                Next x
                If sum3 > sum5 Then
                    emes1 = "The total demand is greater than the total capacity."
                    errnum = 10
                    GoTo DataCheckerErrors
                End If

                ' Without shortages, demand must be covered period by period, not just in total.
                ' Example: demands 100 and 200 against capacities 120 and 150 with none to start
                ' pass period 1 and fail period 2, since 300 > 270.
                If minmaxtog = 1 Then
                    sum3 = 0
                    sum5 = a(8, 7)
                    For x = 1 To nrows
                        sum3 = sum3 + a(x, 1)
                        sum5 = sum5 + a(x, 2) + a(x, 3) + a(x, 4)
                        If sum3 > sum5 Then
                            emes1 = "You are not allowing shortages but the total demand " _
                            & "through period" & Str(x) & " is" & Str(sum3) & " which is greater " _
                            & "than the total capacity (including initial inventory) of " _
                            & Str(sum5) & " through the same period."
                            errnum = 20
                            GoTo DataCheckerErrors
                        End If
                    Next
                ElseIf minmaxtog = 2 And a(5, 7) = 0 Then
                    ' With shortages allowed, a zero shortage cost in row 5, column 7 only warns.
                    MsgBox("You are allowing shortages but your shortage cost is 0. This is " _
                     & "unusual.", , msgTitle)
                End If
            End If
            Return 0

            'LOT-SIZE-INVENTORY PROBLEM
        ElseIf yext = "LOT" Then
            ' Lot-sizing keeps its parameters in column 0: row 0 is initial inventory, row 1 setup
            ' cost, row 2 holding cost and row 3 lead time. Setup and holding cost go into shared
            ' variables.
            ABPOMQM5.s = a(1, 0)
            h = a(2, 0)
            xinit = a(0, 0)
            tim = a(3, 0)
            ' The holding cost must be nonzero and the lead time must be shorter than the horizon.
            ' Example: a lead time of 6 with 6 periods fails.
            If h = 0 Then
                emes1 = "The holding cost must be positive"
                errnum = 1
                GoTo DataCheckerErrors
            ElseIf tim >= nrows Then
                emes1 = "The leadtime is too long for this problem."
                errnum = 1
                GoTo DataCheckerErrors
            End If
            ' The EOQ and POQ methods, 3 and 4, also need a nonzero setup cost and a nonzero total
            ' demand in column 1.
            If method = 3 Or method = 4 Then    'eoq or poq
                If ABPOMQM5.s = 0 Then
                    emes1 = "The set-up cost must be positive to use the EOQ or POQ."
                    errnum = 13
                    GoTo DataCheckerErrors
                End If
                sum2 = 0
                For x = 1 To nrows
                    sum2 = sum2 + a(x, 1)
                Next x
                If sum2 = 0 Then
                    emes1 = "The demand must be positive to use the EOQ or POQ."
                    errnum = 14
                    GoTo DataCheckerErrors
                End If
            End If
            Return 0

            'JOB SEQUENCIN CHECK
        ElseIf yext = "JOB" Then
            ' With other than two columns, column 1 is the receipt day and column 2 the processing
            ' time.
            If ncols <> 2 Then
                sum4 = 0
                For x = 1 To nrows
                    If Eldavex = False Then
                        ' Unless Eldavex is set, no job may arrive after the start date in the top
                        ' spinner. The message suggests the largest receipt day, found by a full
                        ' scan.
                        If a(x, 1) > value1 Then
                            maxpos = 0
                            For j = 1 To nrows
                                If a(j, 1) > maxpos Then
                                    maxpos = a(j, 1)
                                End If
                            Next j
                            emes1 = "Jobs must be received before the starting date. " _
                            & yrname(x) & " is received at " & Str(a(x, 1)) & " which is after " _
                            & "the starting date of " & Str(value1) & ". If the problem " _
                            & "does not have a starting date then set the starting date to " _
                            & "the largest receipt day for any job which in this data is " _
                            & Str(maxpos) & "."
                            errnum = 1
                            GoTo DataCheckerErrors
                        End If
                    End If
                    sum4 = sum4 + a(x, 2)
                Next x
                ' At least one processing time must be positive overall.
                If sum4 <= 0 Then
                    emes1 = "At least one of the production times must be positive."
                    errnum = 1
                    GoTo DataCheckerErrors
                End If
            End If
            ' In the default case only method 4 needs a check: every row's operation count in
            ' column 4 must be nonzero.
            If Render = False And Eldavex = False Then 'only flow shop with more than 3 items being scheduled on one machine
                If method = 4 Then
                    For x = 1 To nrows
                        If a(x, 4) = 0 Then
                            emes1 = " The number of operations in row " & Str(x) & " = 0. It must be at least 1"
                            errnum = 1
                            GoTo DataCheckerErrors
                        End If
                    Next x
                End If
                Return 0
            ElseIf Render Then
                ' With Render set, method numbers above 3 are shifted up by one, for example 4
                ' becomes 5. The changed value stays in the shared method variable for later code.
                If method > 3 Then method = method + 1   'for RENDER the JOHNSON'S ALG for THREE-MACHINE PROBLEM  
                Return 0
            ElseIf Eldavex Then
                ' With Eldavex set, method 6 is remapped to 8 in the same shared way.
                If method = 6 Then
                    method = 8 'flow shop JOHNSON's ALgorithm - really 2*2 method
                End If
                Return 0
            End If

            'network model checking
        ElseIf yext = "NET" Then
            arcdirections = 1 'assume directed arc for distance/cost
            lastnode = -1
            If submodel = 1 Or submodel = 2 Then
                arcdirections = 2 ' both directions are turned on so we don't need to input it twice
                lastnode = 0
            End If
            If minmaxtog = 1 Then
                'check that we don't try to enter two i,j sets for cost of both i,j and j,
                'if the costs/distances should be the same.
                'set lastnode = 0 for spanTree or short costs/distance same both ways
                'set lasnode = -1 for max/min flow problem only did not multiply out j,i values
                'otherwise, if there is an arc set, the program will override the j,i values with the i,j values
                'and will not give a warning to the user
                'lastnode meansthat all nodes smaller than it need not be checked again
                'but the only value larger will have to be and thus we don't need to check nodes
                'j< lastnode from i
                For x = 1 To nrows - 1
                    ' Each row is an arc with the from node in column 1, the to node in column 2
                    ' and the cost in column 3. Every later row is checked for the reverse arc.
                    ' Example: rows (1, 2, 5) and (2, 1, 5) only warn, while (2, 1, 7) stops with
                    ' code 57.
                    t = a(x, 1)
                    y = a(x, 2)
                    z = a(x, 3)
                    For w = x + 1 To nrows
                        l = a(w, 1)
                        m = a(w, 2)
                        n = a(w, 3)
                        If t = m And y = l Then
                            If z = n Then
                                MsgBox("Warning: You have selected an undirected graph (see Network " _
                                & "Type option box above the data) which means that " _
                                 & "the distance/cost from i to j is the same as the distance/cost from " _
                                 & "j to i. Therefore, there is no reason to put in two lines of " _
                                 & "input for i to j and j to i. See lines" & Str(x) & " and" & Str(w) _
                                 & ". Since the distances you have given are the same the program will continue.", , msgTitle)
                            Else

                                emes1 = "You have selected an undirected graph (see Network Type option " _
                                  & "box above the data) which means that the distance/cost from i to j " _
                                  & "is the same as the distance/cost from j to i. Therefore, there is no " _
                                  & "reason to put in two lines of input for i to j and j to i. " _
                                  & "Furthermore, the distances are different even though they should " _
                                  & "be the same. See lines" & Str(x) & " and" & Str(w) & ". If you meant " _
                                  & "for the distance/costs to be different then select the Directed " _
                                  & "network instead of the undirected network."
                                errnum = 57
                                GoTo DataCheckerErrors
                            End If
                        End If
                    Next w
                Next x

            End If
            If errorfound Then GoTo restoreMouse
            Return 0

            ' GOAL PROGRAMMING
        ElseIf yext = "GOA" Then
            ' Each goal row has a weight in column 1 with its priority in column 2, and a second
            ' weight in column 3 with its priority in column 4. The sign code sits in column
            ' ncols-1.
            For x = 1 To nrows
                ' Any weight or priority makes the row a goal, which requires sign code 2.
                If a(x, 2) + a(x, 1) + a(x, 3) + a(x, 4) > 0 And Not a(x, ncols - 1) = 2 Then
                    emes1 = yrname(x) & ": The sign of the constraint is NOT '=' indicating a constraint rather than a goal. However, you have placed either a weight or priority on the constraint. You may only weight goals. Either remove the weight or priority to make it a constraint or change the sign to '=' to make it a goal."

                    errnum = 13
                    GoTo DataCheckerErrors
                ElseIf (a(x, 2) > 0 And a(x, 1) = 0) Or (a(x, 4) > 0 And a(x, 3) = 0) Then
                    ' Weights and priorities must be given in pairs. A priority without a weight,
                    ' or a weight without a priority, fails on either deviation side.
                    emes1 = yrname(x) & ": You have a positive priority but a weight of zero. This is inconsistent."
                    errnum = 14
                    GoTo DataCheckerErrors
                ElseIf (a(x, 2) = 0 And a(x, 1) > 0) Or (a(x, 4) = 0 And a(x, 3) > 0) Then
                    emes1 = yrname(x) & ": You have a positive weight but a priority of zero. This is inconsistent."
                    errnum = 15
                    GoTo DataCheckerErrors
                ElseIf a(x, 2) > 2 * nrows Or a(x, 4) > 2 * nrows Then
                    ' Priorities can go no higher than 2*nrows, which is the number of deviation
                    ' variables. Example: 3 rows allow priorities up to 6.
                    emes1 = yrname(x) & ": You have a priority that is greater than the number of d+ and d- variables. This is not allowed. Priorities should be listed as 1,2,3,...etc."
                    errnum = 16
                    GoTo DataCheckerErrors
                End If
            Next x
            Return 0

            ' MARKOVIAN ANALYSIS
        ElseIf yext = "MAR" Then
            ' Each row of the transition matrix occupies columns 2 to ncols+1.
            For x = 1 To nrows
                sum2 = 0
                For l = 2 To ncols + 1
                    sum2 = sum2 + a(x, l)
                Next l
                ' A row must total 1 within 0.01. Example: 0.5, 0.3 and 0.2 pass, and 0.5 and 0.3
                ' fail.
                If abs(sum2 - 1) > 0.01 Then
                    emes2 = "Probabilities in row " & Str(x) & " sum to " & Str(sum2) & ". They should sum to 1."

                    emes1 = emes2
                    errnum = 13
                    GoTo DataCheckerErrors
                End If
            Next x
        End If

        ' Any branch that finishes its checks without a failure ends here, and the function
        ' returns False.
        Exit Function
' Every failed check arrives here with emes1 and errnum filled in. errors is called with errnum
' negated, and then the flag is set.
DataCheckerErrors:
        'called from labeled line above if there is an error
        x = errors(-errnum, emes1)

        ' The flag is set after the report, so the caller sees True both in errorfound and as the
        ' return value.
        errorfound = True

        ' Decision submodel 3 and the other models return directly. The MAT branch with Eldavex
        ' set first shows the mrpKRM form so the problem can be fixed there.
        If yext = "DEC" And submodel = 3 Then
            GoTo restoreMouse
        ElseIf yext = "MAT" And Eldavex = True Then
            mrpKRM.Show()
            GoTo restoreMouse
        End If
        GoTo restoreMouse
' Reached only through On Error. It reports code 30 with an empty message, then falls into
' restoreMouse and returns errorfound as it stood.
unexpectedError:

        x = errors(30, "")
' This is the single return point for failures, for networkRoutines results and for unexpected
' errors. The Boolean result always mirrors errorfound.
restoreMouse:

        Return errorfound
    End Function

#End Region

End Class
