' Fills the decision-analysis results grid (output1.Problem) and its summary text from the shared
' payoff array a, using one of two layouts chosen by submodel. For submodel 5, column 1 of a holds
' factor weights, and every other column gets a weighted total and a weighted average. For any
' other submodel, row 0 of a holds state probabilities. Each alternative row then gets an expected
' value, a row minimum, a row maximum and an optional Hurwicz value in extra columns. The best of
' each is reported in output1.Label1, and the regret, perfect-information and Hurwicz tables are
' filled. Both paths store their results in a, and one display loop then copies a into the grid,
' leaving cells that hold -9876 blank.
Partial Module solvePOM

    ''' <summary>
    ''' Results are written into a beyond nrows and ncols, so a must already have room for rows up
    ''' to nrows+3 and columns up to ncols+4.
    ''' </summary>
    Public Sub slvDecOut()
        ' table(k,1) flags a tie for the highest value in summary column ncols+k, and table(k,2)
        ' flags a tie for the lowest, where k runs from 1 to 4.
        Dim table(4, 2) As Integer
        ' Indexed by grid column, umbrella holds the row number of the winning alternative to
        ' highlight, and a value of zero highlights nothing.
        Dim umbrella(ncols + 5) As Integer
        Dim x As DataGridView = output1.Problem
        Dim icntr As Object
        Dim lp1 As Integer
        Dim bb As Object
        Dim factor As Single
        Dim hurwicz As Single
        Dim answercolumn As Integer
        Dim i, j, k As Integer
        Dim m, dc As Integer
        Dim dcv As Object
        Dim tempsngl, maxval, minval, sumval As Single
        Dim title1, title2 As String
        Dim startcol, xHeight As Integer
        Dim nncols As Object
        Dim tempo, maxval2, ch As Object
        Dim tval As Object
        Dim tempY As Object
        Dim minmin As Object
        Dim cnt As Integer
        Dim tempthing As Object
        Dim itemp As Integer
        Dim record As Object
        Dim thing1, thing2 As String
        Dim sum As Single
        Dim Label1 As Label
        Dim temp1, temp2 As Object
        Dim bbrow(), bbcol() As Integer
        Dim startStart As Integer
        ' Weighted scoring layout: each row is a factor with its weight in column 1, and each of
        ' columns 2 to ncols is scored by sum(weight × score).
        If submodel = 5 Then
            yrname(nrows + 2) = "Weighted Total"
            yrname(nrows + 3) = "Weighted Average"
            ssCreate(x, nrows + 3, ncols + 1)
            output1.lblTitle.Text = CStr(yptitle)
            tval = 1
            For dc = 1 To ncols
                x.Columns(dc).Name = ycname(dc)
            Next dc
            ' This starts low so the first column's total always replaces it, and cnt then counts
            ' the columns that share the current highest total.
            maxval2 = -33554432.0
            record = 0
            cnt = 1
            ReDim amult(nrows + 5, ncols + 1)
            tempo = 0
            ' The total weight is stored in row nrows+1 of column 1 and is used as the divisor for
            ' every weighted average.
            For lp1 = 1 To nrows
                tempo = tempo + a(lp1, 1)
            Next lp1
            a(nrows + 1, 1) = CSng(tempo)
            For lp1 = 1 To nrows + 2
                amult(lp1, 1) = a(lp1, 1)
            Next lp1
            ' -9876 marks summary cells that the display loop leaves blank; here those are the
            ' weight column's total and average rows.
            amult(nrows + 2, 1) = -9876
            amult(nrows + 3, 1) = -9876
            a(nrows + 2, 1) = -9876
            a(nrows + 3, 1) = -9876
            ' Example: weights 5, 3 and 2 (total 10) with scores 80, 60 and 90 give a weighted
            ' total of 400+180+180=760 and an average of 76.
            For dc = 2 To ncols
                tempo = 0
                For lp1 = 1 To nrows
                    factor = a(lp1, 1) * a(lp1, dc)
                    amult(lp1, dc) = factor
                    tempo = tempo + factor
                Next lp1
                ' Row nrows+1 carries the total weight only in column 1, so it is blanked for the
                ' scored columns.
                a(nrows + 1, dc) = -9876
                a(nrows + 2, dc) = CSng(tempo)
                a(nrows + 3, dc) = CSng(tempo / a(nrows + 1, 1))
                amult(nrows + 1, dc) = -9876
                amult(nrows + 2, dc) = CSng(tempo)
                amult(nrows + 3, dc) = CSng(tempo / a(nrows + 1, 1))
                ' Ties are checked before the greater-than test, so a new leader resets cnt to 1
                ' and only ties with the final leader are reported.
                If tempo = maxval2 Then
                    cnt = cnt + 1
                End If
                If tempo > maxval2 Then
                    maxval2 = tempo
                    record = dc
                    cnt = 1
                End If
            Next dc
            If cnt > 1 Then
                set_instruction("There is a tie - " & Str(cnt) & " locations have the same score", -1)
            End If
            Call ssSetGridSizes(x, tval, 0, 0)
            Call ssAllowInput(x, 0)
        Else
            ' Submodel 4 data is first converted to the submodel 1 layout, and both are then
            ' handled identically.
            If submodel = 4 Then
                Call DecSetDataFromModel4to1()
                modelNum = 4
            Else
                modelNum = CInt(submodel)
            End If

            ReDim umbrella(ncols + 4)

            ReDim decmult(0 To nrows, ncols + 1)
            hurwicz = value1
            ' When minimizing, the weight moves to the other end. For example, with value1=0.7, a
            ' row max of 100 and a row min of 20, maximizing gives 0.7×100+0.3×20=76, while
            ' minimizing uses 0.3 and gives 44.
            If minmaxtog = 2 And hurwicz > 0 Then hurwicz = 1 - value1
            ' Row j of HurwiczTable holds each alternative's Hurwicz value at alpha=j/100, from 0
            ' to 1 in steps of 0.01.
            ReDim HurwiczTable(0 To 101, 0 To nrows)
            For dc = 1 To ncols
                decmult(0, dc) = a(0, dc)
            Next dc
            decmult(0, ncols + 1) = -9876
            ' For each alternative, this builds its EMV from the probabilities in row 0, plus its
            ' worst and best payoffs, and appends them as columns ncols+1 to ncols+4.
            For lp1 = 1 To nrows
                sumval = 0
                ' These are extreme starting values so that the first payoff always replaces both.
                minval = 1000000000000000000000000000000.0!
                maxval = -10 ^ 30
                sum = 0
                For dc = 1 To ncols
                    factor = a(0, dc) * a(lp1, dc)
                    decmult(lp1, dc) = factor
                    sumval = sumval + factor
                    sum = sum + a(0, dc)
                    If a(lp1, dc) < minval Then minval = a(lp1, dc)
                    If a(lp1, dc) > maxval Then maxval = a(lp1, dc)
                Next dc
                decmult(lp1, ncols + 1) = sumval
                a(lp1, ncols + 1) = sumval
                a(lp1, ncols + 2) = minval
                a(lp1, ncols + 3) = maxval
                a(lp1, ncols + 4) = hurwicz * maxval + (1 - hurwicz) * minval
                'Fill in the hurwicz table
                For j = 0 To 100
                    temp1 = j
                    temp1 = temp1 / 100
                    temp2 = 1 - temp1
                    HurwiczTable(j, lp1) = temp1 * maxval + temp2 * minval
                Next j
            Next lp1
            title1 = "maximum"
            If minmaxtog = 2 Then title1 = "minimum"

            ' nend is the last summary column scanned; the Hurwicz column is included only when a
            ' Hurwicz weight is in use.
            nend = ncols + 3
            If hurwicz > 0 Then nend = ncols + 4

            ReDim bbrow(4)
            ReDim bbcol(4)
            ' columns in expected value solution
            startcol = ncols + 1
            ' When the probabilities sum to zero the EMV is meaningless, so the scan starts at the
            ' row-min column.
            If probssumtozero Then startcol = ncols + 2


            ' For each summary column (EMV, row min, row max, Hurwicz mapped to 1..4 by
            ' dcv-ncols), bbrow records the row with the lowest value and bbcol the row with the
            ' highest.
            For dcv = startcol To nend
                minval = 1000000000000000000000000000000.0!
                maxval = -1 * minval
                table(dcv - ncols, 1) = 0
                table(dcv - ncols, 2) = 0
                For lp1 = 1 To nrows
                    ' A value equal to the current best sets the tie flag, and a strictly better
                    ' value clears it. For values 5, 7, 7 the max flag ends at 1, but for 7, 7, 9
                    ' it ends at 0.
                    If a(lp1, dcv) = minval Then
                        table(dcv - ncols, 2) = 1
                    End If
                    If a(lp1, dcv) < minval Then
                        If minmaxtog = 2 Then umbrella(dcv) = lp1
                        minval = a(lp1, dcv)
                        bbrow(dcv - ncols) = lp1
                        table(dcv - ncols, 2) = 0
                    End If
                    If a(lp1, dcv) = maxval Then
                        table(dcv - ncols, 1) = 1
                    End If
                    If a(lp1, dcv) > maxval Then
                        If minmaxtog = 1 Then umbrella(dcv) = lp1
                        maxval = a(lp1, dcv)
                        bbcol(dcv - ncols) = lp1
                        table(dcv - ncols, 1) = 0
                    End If
                Next lp1
                tempthing = 0
                tempsngl = maxval
                If minmaxtog = 2 Then
                    tempsngl = minval
                    tempthing = 3
                End If
                ' Row nrows+1 receives the best value for the chosen direction: max when minmaxtog
                ' is 1, min when it is 2.
                a(nrows + 1, dcv) = tempsngl
            Next dcv
            tempsngl = a(nrows + 1, (ncols + 1))
            Label1 = output1.Label1

            If Not probssumtozero Then
                ' j becomes the row that produced the best EMV, so its name can be shown in the
                ' label.
                j = bbcol(1) 'by default
                If minmaxtog = 2 Then
                    j = bbrow(1)
                End If
                Label1.Text = "The " & title1 & " expected monetary value is "
                Label1.Text = Label1.Text & hFrmt(tempsngl)
                Label1.Text = Label1.Text & " given by " & yrname(j)
                ' The second index, minmaxtog, selects the max-tie flag when maximizing and the
                ' min-tie flag when minimizing.
                If table(1, minmaxtog) = 1 Then Label1.Text = Label1.Text & "*"

            Else
                Label1.Text = ""
            End If

            j = bbcol(2) 'by default
            If minmaxtog = 2 Then
                j = bbrow(2)
            End If
            ' The row-min column's best is the maximin (or the minimin when minimizing), and the
            ' row-max column's best is the maximax (or the minimax).
            thing1 = "maximin"
            thing2 = "maximax"
            itemp = 0
            If minmaxtog = 2 Then
                thing1 = "minimin"
                thing2 = "minimax"
                itemp = 1
            End If

            Label1.Text = Label1.Text & Chr(13)

            tempsngl = a(nrows + 1, (ncols + 2))
            Label1.Text = Label1.Text & "The " & thing1 & " is "
            Label1.Text = Label1.Text & hFrmt(tempsngl)

            Label1.Text = Label1.Text & " given by " & yrname(j)
            If table(2, minmaxtog) = 1 Then Label1.Text = Label1.Text & "*"


            j = bbcol(3) 'by default

            If minmaxtog = 2 Then
                j = bbrow(3)
            End If
            Label1.Text = Label1.Text & Chr(13)
            tempsngl = a(nrows + 1, (ncols + 3))
            Label1.Text = Label1.Text & "The " & thing2 & " is "
            Label1.Text = Label1.Text & hFrmt(tempsngl)
            Label1.Text = Label1.Text & " given by " & yrname(j)
            If table(3, minmaxtog) = 1 Then Label1.Text = Label1.Text & "*"

            ' A tie in any of the three reported criteria adds the footnote and sets
            ' multiple_solutions.
            If table(3, minmaxtog) + table(2, minmaxtog) + table(1, minmaxtog) > 0 Then
                Label1.Text = Label1.Text & Chr(13) & "* There is a tie"
                multiple_solutions = True
            End If
            Label1.Visible = True

            expectedvalue = a(nrows + 1, ncols + 1)
            tval = 0.9
            If hurwicz > 0 Then tval = 0.8


            ' The grid needs one more column than the last summary column, because grid column 0
            ' holds the row names.
            If hurwicz > 0 Then
                nncols = ncols + 5
            Else
                nncols = ncols + 4
            End If
            ssCreate(x, nrows + 3, nncols)

            For lp1 = 1 To ncols
                x.Columns(lp1).Name = ycname(lp1)
            Next
            lp1 = ncols + 1
            x.Columns(lp1).Name = "EMV"
            ssColumnforeColor(x, lp1, solClranswer2)
            If Eldavex Then x.Columns(lp1).Name = "Expected Value"
            lp1 = ncols + 2
            x.Columns(lp1).Name = " Row Min"
            ssColumnforeColor(x, lp1, solClranswer2)
            lp1 = ncols + 3
            x.Columns(lp1).Name = " Row Max"
            ssColumnforeColor(x, lp1, solClranswer2)
            If hurwicz > 0 Then
                lp1 = ncols + 4
                x.Columns(lp1).Name = " Hurwicz"
                ssColumnforeColor(x, lp1, solClranswer2)
            End If

            readytoload = True
            Call ssSetGridSizes(x, tval, 0, 0)
            Call ssAllowInput(x, 0)

            If probssumtozero Then
                ' The EMV column is hidden rather than removed, so the other summary columns keep
                ' their positions.
                x.Columns(ncols + 1).Visible = False
            End If

            x.Visible = True
            Call ssAllowInput(x, 0)

            output1.Height = output1.Height + Label1.Height
            x.Height = 60 * (nrows + 2)


            '   Let's do the perfect information figures now to go at the end
            ' Perfect and the perfect * probability will be the last two lines
            ' so lets add those lines to a special perfect table
            icntr = 1
            ' perfect collects each state's best payoff, and regret collects each alternative's
            ' shortfall from that best.
            ReDim perfect(nrows + 4, ncols + 2)
            ReDim regret(0 To nrows + 1, 0 To ncols + 2)
            For lp1 = 1 To ncols
                maxval = -1 * CType(10 ^ 30, Single)
                minval = 1000000000000000000000000000000.0!
                For m = 1 To nrows
                    perfect(m, lp1) = a(m, lp1)

                    If perfect(m, lp1) > maxval Then
                        maxval = perfect(m, lp1)
                    End If
                    If perfect(m, lp1) < minval Then
                        minval = perfect(m, lp1)
                    End If

                Next m

                ' The best payoff in a state is its minimum when minimizing and its maximum
                ' otherwise.
                If minmaxtog = 2 Then
                    tempY = minval
                Else
                    tempY = maxval
                End If
                perfect(nrows + 1, lp1) = tempY

                For m = 1 To nrows
                    ' Regret is the distance from that state's best. With a best of 100, payoffs
                    ' of 100, 70 and 40 give regrets of 0, 30 and 60.
                    regret(m, lp1) = abs(tempY - a(m, lp1))
                Next m
            Next lp1


            ' Column ncols+1 of regret holds each alternative's largest regret; starting at 0 is
            ' sufficient because every regret is non-negative.
            For m = 1 To nrows
                tempo = 0
                For dc = 1 To ncols
                    If regret(m, dc) > tempo Then tempo = regret(m, dc)
                Next dc
                regret(m, ncols + 1) = tempo
            Next m
            ' Column ncols+2 of regret holds the probability-weighted regret, using row 0 of a as
            ' the weights.
            For m = 1 To nrows
                tempo = 0
                For dc = 1 To ncols
                    tempo = tempo + regret(m, dc) * a(0, dc)

                Next dc
                regret(m, ncols + 2) = tempo
            Next m
            ' The smallest of the maximum regrets, the minimax regret, goes into the summary row,
            ' and the state columns of that row are blanked with -9876.
            minmin = 10 ^ 30
            For m = 1 To nrows
                If regret(m, ncols + 1) < minmin Then minmin = regret(m, ncols + 1)
            Next m
            regret(nrows + 1, ncols + 1) = minmin
            For dc = 1 To ncols
                regret(nrows + 1, dc) = -9876
            Next dc


            yrname(nrows + 1) = "Perfect Information"
            yrname(nrows + 2) = "Perfect*probability"
            If Render Then yrname(nrows + 2) = "EVwPI (Perfect*probability)"
            yrname(nrows + 3) = "Best Expected Value"
            yrname(nrows + 4) = "Exp Value of Perfect Info"

            '  now after that is set up let's do the Perfect table
            For m = 1 To nrows
                sumval = 0
                minval = 1000000000000000000000000000000.0!
                maxval = -10 ^ 30
                sum = 0
                answercolumn = i + m * bb
                For dc = 1 To ncols
                    If perfect(m, dc) < minval Then minval = perfect(m, dc)
                    If perfect(m, dc) > maxval Then maxval = perfect(m, dc)

                Next dc
                perfect(m, ncols + 1) = maxval

            Next m
            tempY = 0
            ' Expected value with perfect information is the sum of each state's best times its
            ' probability. For example, probabilities 0.6 and 0.4 with bests of 100 and 50 give
            ' 60+20=80.
            For dc = 1 To ncols
                ch = perfect(nrows + 1, dc) * a(0, dc)
                perfect(nrows + 2, dc) = ch
                tempY = tempY + ch
            Next dc


            expectedcert = tempY
            title2 = "minimum"
            startStart = 3
        End If

        ' Copies the values computed above into the grid, row by row, using the layout for the
        ' current submodel.
        For k = 0 To x.RowCount - 1
            Select Case submodel
                Case 5
                    ' Grid row k shows row k+1 of a, because the scoring layout has no probability
                    ' row.
                    j = k + 1
                    ' The total and average rows are coloured as answers, and their -9876 cells
                    ' stay empty.
                    If j >= nrows + 1 Then
                        ssRowCellForeColor(x, k, 0, solClranswer)
                    End If
                    x(0, k).Value = yrname(j)
                    For lp1 = 1 To x.ColumnCount - 1
                        If j >= nrows + 1 Then
                            ssRowCellForeColor(x, k, lp1, solClranswer)
                            If a(j, lp1) <> -9876 Then
                                x(lp1, k).Value = hFrmt(a(j, lp1))
                            End If
                        Else
                            x(lp1, k).Value = hFrmt(a(j, lp1))
                        End If
                    Next lp1
                Case 1, 4
                    ' Grid rows match rows of a directly, so grid row 0 shows the probability row.
                    m = k
                    If m <= nrows Then
                        x(0, m).Value = yrname(m)
                        For lp1 = 1 To ncols
                            x(lp1, m).Value = a(m, lp1)
                        Next lp1
                        ' The probability row has no summary values, which also keeps umbrella's
                        ' zero default from highlighting anything.
                        If m <> 0 Then
                            lp1 = ncols + 1
                            If umbrella(lp1) = m Then
                                ssRowCellForeColor(x, m, lp1, solClranswer)
                            End If
                            x(lp1, m).Value = hFrmt(a(m, ncols + 1))
                            lp1 = ncols + 2
                            If umbrella(lp1) = m Then
                                ssRowCellForeColor(x, m, lp1, solClranswer)
                            End If
                            x(lp1, m).Value = hFrmt(a(m, ncols + 2))
                            lp1 = ncols + 3
                            If umbrella(lp1) = m Then
                                ssRowCellForeColor(x, m, lp1, solClranswer)
                            End If
                            x(lp1, m).Value = hFrmt(a(m, ncols + 3))
                            If hurwicz > 0 Then
                                lp1 = ncols + 4
                                If umbrella(lp1) = m Then
                                    ssRowCellForeColor(x, m, lp1, solClranswer)
                                End If
                                x(lp1, m).Value = hFrmt(a(m, ncols + 4))
                            End If
                        End If
                    ElseIf m = nrows + 1 Then
                        x(ncols, m).Value = title1
                        For lp1 = ncols + 1 To nend
                            ssRowCellForeColor(x, m, lp1, solClranswer)
                            x(lp1, m).Value = hFrmt(a(m, lp1))
                        Next lp1
                    Else
                        For lp1 = 0 To ncols
                            x(lp1, m).Value = " "
                        Next lp1
                        ssRowCellForeColor(x, m, ncols + 1, solClranswer)
                        x(ncols + 1, m).Value = "Best EV"
                        ssRowCellForeColor(x, m, ncols + 2, solClranswer)
                        ssRowCellForeColor(x, m, ncols + 3, solClranswer)
                        ' Left(title1,4) gives "maxi" or "mini", which produces column captions of
                        ' "maximin" or "minimin".
                        x(ncols + 2, m).Value = Left(title1, 4) & "min"
                        x(ncols + 3, m).Value = Left(title1, 4) & "max"
                        If hurwicz > 0 Then
                            ssRowCellForeColor(x, m, ncols + 4, solClranswer)
                            x(ncols + 4, m).Value = "Best Hurwicz"
                        End If
                    End If
            End Select
        Next k

        ' The grid is sized to the sum of its row heights plus 25%, so all rows show without
        ' scrolling.
        If submodel = 1 Or submodel = 4 Then
            For j = 0 To output1.Problem.RowCount - 1
                xHeight = xHeight + output1.Problem.Rows(j).Height
            Next j
            xHeight = CInt(xHeight * 1.25)
            output1.Problem.Height = xHeight
        End If
    End Sub


End Module
