' Finishes a forecasting calculation and writes its results into the output1.Problem grid. Each
' method works in the shared array a, where rows 1 to nrows hold periods, row nrows+1 holds totals
' and row nrows+2 holds averages. The column numbers jdata, jfore, jerr and the like are set per
' method before helpers such as ForeRegression, foreExpoSmooth and foreComputeErrors read them.
' Control moves through labels: a method branch builds forecasts, foreAverages turns totals into
' means, and foreTitles names columns and fills the summary grid. Multiple regression goes through
' s495, submodel 3 through endall and seasonal decomposition through forOutputSeasonal, each
' writing its own grid layout.
Option Strict Off
Option Explicit On

Partial Module solvePOM

    ''' <summary>
    ''' Reads the method, submodel and smoothing settings held in module and form state, rewrites
    ''' columns of a, and may change method and submodel; a method of 0 is run as method 1 and set
    ''' back to 0 before the normal exit.
    ''' </summary>
    Sub slvForeout()
        '
        ' This procedure forms the second part of a forecasting calculation.
        ' Then it presents the output
        '
        Dim bestalpha As Single, bestbeta As Single
        ' Trend smoothing constant; it stays 0 unless method 4 copies the second scroll value, and
        ' a value of 0 or less selects plain exponential smoothing.
        Dim smoothedt As Single
        Dim averageyear As Single
        Dim yPOMStrt As Integer
        Dim seasonIdx As Integer
        Dim forct As Integer
        Dim period As Integer
        Dim nyears As Integer
        Dim openw As Single
        Dim mulFact As Object
        ' Running total of the dependent values for the ANOVA mean; as a local it starts at 0.
        Dim ssum As Double
        Dim alpha, alphasave, dif, minmad, minmse, trnd, j As Single
        Dim residual As Object
        Dim yrLastname As String = ""
        Dim tyear As Single
        Dim i, bgn As Integer
        Dim errNum As Object
        Dim errFlag, i1, aCol As Integer
        Dim voh As Object
        Dim iy, lstB, kQ, col, SAP As Integer
        Dim showNote As Boolean
        Dim mcols, nrowstart, lastRow, imx, jx As Integer
        Dim dnrows As Double
        Dim mstart, nErr As Integer
        Dim Title As String
        ' Alias for the output grid; the writes below go through it or through output1.Problem,
        ' the same object.
        Dim problem1 As DataGridView = output1.Problem
        Dim dotsum, ysum, fsum As Single
        Dim m2, irow As Integer
        Dim Dsum(), smrt1() As Object
        Dim teste As String
        Dim n As Integer
        Dim sumcy, sfSum, tmp5, tmp3, tmp4 As Single
        Dim sumx, sumy, sumxy, sumx2, sumy2 As Single
        Dim val1oh, smoothede As Single
        Dim d1, d2, xval, dlw, davg As Double
        Dim sstTerm, sseTerm, ssrTerm As Double
        Dim tsum As Single
        Dim trmm0, xtemp As Object

        ' Krajewski with submodel 1: methods 8 and 9 go straight to the seasonal table, and
        ' methods up to 6 first ask where error analysis should begin.
        If Krajewski And submodel = 1 Then
            If method = 8 Or method = 9 Then GoTo forOutputSeasonal
            If method <= 6 Then
' Val turns the default text, or the empty reply from Cancel, into 0, which never exceeds nrows
' and is ignored later because it does not exceed row_start_errorcomp.
Key:            krmErrorStart = Val(InputBox("If you would like to set the time period at which the error analysis begins, rather than using the program's default you may enter it here.", _
                "Error Analysis Starting Period", "Program default"))
                If krmErrorStart > nrows Then
                    MsgBox("You have set the error analysis higher than the number of periods " & _
                           "of data (" & Str(nrows) & " periods).")
                    ' Ask again until the chosen start lies within the data.
                    GoTo Key
                End If
            End If   'If method <= 6 Then
        End If

        ' Submodel 4 is run as submodel 1, method 10: column 2 is copied into column 3 so the
        ' later steps find it where method 10 expects it, and changeSubmodel marks the switch.
        If submodel = 4 Then          'trend from multiple regression with two x variables
            submodel = 1 : method = 10 : changeSubmodel = True
            For i = 1 To nrows : a(i, 3) = a(i, 2) : Next i
            ycname(3) = yrLastname
        End If
        '
        ' If the multiple regression submodel, then skip the initializations
        '
        If submodel = 3 Then GoTo endall

        '
        ' Calculate first and second sums multi methods
        '
        imx = nrows + 1 : jx = nrows + 2
        ' Rows imx = nrows+1 and jx = nrows+2 hold totals and averages; with 12 periods they are
        ' rows 13 and 14. Default columns are data 1, time 2, unadjusted 3 and trend 4, while
        ' jfore and jerr get negative numbers that name no column until reassigned.
        jdata = 1 : jTime = 2 : junadj = 3 : jtrnd = 4
        jfore = -5 : jerr = -6

        ' Multiple regression trends skip the one-variable setup and go straight to s495.
        If submodel = 2 Then GoTo s495
        methodChange = 0
        ' With no method chosen, method 1 is run with value1 = 1; methodChange = -1 makes the end
        ' of the summary output set method back to 0.
        If method = 0 Then
            ' change from no method to smoothing method
            methodChange = -1
            method = 1
            value1 = 1
        End If

        smoothedt = 0
        ' val1oh is the number of periods for moving averages, the season length for methods 8 and
        ' 9 and alpha for exponential smoothing; it is forced to 1 when the method was switched
        ' above, matching value1 = 1.
        val1oh = Val(results.scrollTexts1.Value) 'find smoothed value for level
        If methodChange <> 0 Then val1oh = 1
        ' allow user to adjust a from output screen
        smoothede = Val(results.scrollTexts2.Value)
        '
        ' initialize SS array
        '
        For col = 1 To 6
            ' Columns 1 to 6 of the total and average rows are cleared, but only columns 1 and 2
            ' are summed here; the others stay at 0 for later steps.
            a(imx, col) = 0 'initialize sums
            a(jx, col) = 0 'initialize sums of squares
        Next col
        ' Find the sums
        For i = 1 To nrows
            For col = 1 To 2
                a(imx, col) = a(imx, col) + a(i, col)
            Next col
        Next i
        ' Means of the data and time columns are stored in the average row.
        a(jx, 1) = a(imx, 1) / nrows 'calculate averages
        a(jx, 2) = a(imx, 2) / nrows 'calculate averages

        ' Each case sets its own column layout before calling the helpers, because they find their
        ' input and output through the j* column numbers.
        Select Case method
            Case 7
                GoTo forOutputSeasonal

            Case 10
                ' Method 10 puts forecast, error, absolute error and squared error in columns 3 to
                ' 6, with errors counted from row 1.
                jdata = 1 : jfore = 3 : jerr = 4 : jabs = 5 : jesq = 6
                row_start_errorcomp = 1
                If Krajewski Then
                    j = nrows - period - 1
                End If

            Case 5, 6
                ' Regression layout: x^2 in column 3, x*y in column 4, forecast in 5 and the error
                ' measures in 6 to 8. A Krajewski start period later than row 1 delays where
                ' errors are counted.
                jTime = 2 : jxsq = 3 : jxy = 4 : jfore = 5
                jerr = 6 : jabs = 7 : jesq = 8
                row_start_errorcomp = 1
                If Krajewski And Val(krmErrorStart) > row_start_errorcomp Then
                    row_start_errorcomp = krmErrorStart
                End If
                ReDim xdata(nrows + 10)
                ' Method 5 regresses on time: the original x values are kept in xdata and column 2
                ' is replaced by 1, 2, ..., nrows.
                If method = 5 Then
                    ReDim xdata(nrows + 10)
                    For i = 1 To nrows
                        xdata(i) = a(i, 2)
                        a(i, 2) = i
                    Next i
                End If
                ' The regression runs first and then the correlation, both using the column
                ' numbers just set.
                ForeRegression()
                foreCorrelation()

            Case 8, 9
                ' method 8 is centered moving average
                period = val1oh
                ' Seasonal layout: the average goes in column 3, ratio or difference in 4,
                ' seasonal factor in 5 and the deseasonalized value in 6.
                jdata = 1 : jTime = 2 : jdeseason = 3 : jratio = 4
                jfactor = 5 : jsmooth = 6
                ycname(2) = "time"

                ' Time becomes 1..nrows and columns 3 and 4 are cleared before being refilled.
                For i = 1 To nrows
                    a(i, jTime) = i
                    a(i, 3) = 0
                    a(i, 4) = 0
                Next i

                If minmaxtog = 1 Then
                    ' find the centered moving average
                    ' in lose + 1 to nrows - lose set
                    lose = period \ 2
                    ' A centered window cannot be full for the lose = period \ 2 rows at each end,
                    ' so they get the -9876 marker in the average and ratio columns; for period 4
                    ' and 12 rows, rows 1, 2, 11 and 12 are marked.
                    For i = 1 To nrows
                        If i <= lose Or i > nrows - lose Then
                            a(i, jdeseason) = -9876
                            a(i, jratio) = -9876
                        End If
                    Next i
                    For i = lose + 1 To nrows - lose
                        ' Even period: the window spans period+1 values, with half weight on the
                        ' two ends. For period 4 at row 5 the sum is 0.5*(y3+y7)+y4+y5+y6, divided
                        ' by 4.
                        If lose = period / 2 Then
                            sumcy = 0.5 * (a(i - lose, jdata) + a(i + lose, jdata))
                            For col = i - lose + 1 To i + lose - 1
                                sumcy = sumcy + a(col, jdata)
                            Next col
                            ' A zero window sum would make the later ratio divide by zero, so the
                            ' decomposition stops with an error naming the period.
                            If sumcy = 0 Then GoTo forNegativeNumber
                            a(i, jdeseason) = sumcy / period
                        Else
                            ' Odd period: a plain sum of period values centred on row i; for
                            ' period 3 at row 5 it is y4+y5+y6, divided by 3.
                            sumcy = 0
                            For col = i - lose To i + lose
                                sumcy = sumcy + a(col, jdata)
                            Next col
                            If sumcy = 0 Then GoTo forNegativeNumber
                            a(i, jdeseason) = sumcy / period
                        End If
                    Next i
                Else
                    'minmaxtog = 2 - find the regular average and use for all time
                    ' This is most useful when there is only one year of data.
                    sumcy = 0
                    For i = 1 To nrows
                        sumcy = sumcy + a(i, 1)   ' Y-data is in first column
                    Next i
                    ' Without centering, every row gets the mean of all data, so each season is
                    ' compared with the same level.
                    dif = sumcy / nrows  ' all seasons are equally represented.
                    For i = 1 To nrows
                        a(i, jdeseason) = dif
                    Next i
                End If

                ' Accumulators indexed 0..period: slot s collects the ratios of rows whose row
                ' number Mod period is s, and the count of such rows.
                Dim denomx(period), Numerx(period) As Object
                If minmaxtog = 1 Then
                    lstB = lose + 1 : bgn = nrows - lose
                Else : lstB = 1 : bgn = nrows
                End If
                ' Only rows with a real average are used: lose+1 to nrows-lose for the centered
                ' case and all rows otherwise. Method 8 takes the ratio data/average and method 9
                ' the difference data-average.
                For i = lstB To bgn
                    seasonIdx = i Mod period
                    If method = 8 Then
                        a(i, jratio) = a(i, jdata) / a(i, jdeseason)
                    Else
                        a(i, jratio) = a(i, jdata) - a(i, jdeseason)
                    End If
                    denomx(seasonIdx) = denomx(seasonIdx) + a(i, jratio)
                    Numerx(seasonIdx) = Numerx(seasonIdx) + 1
                Next i
                ' Row numbers divisible by period give index 0; copying slot 0 into slot period
                ' makes seasons run 1..period, so with period 4 rows 4, 8 and 12 count as season
                ' 4.
                denomx(period) = denomx(0) : Numerx(period) = Numerx(0)
                ReDim sfactor(period)
                sfSum = 0
                For iSeason As Integer = 1 To period
                    ' Each factor is the mean ratio or difference for its season; a zero factor is
                    ' replaced by 1E-8 so that dividing by the factor below cannot divide by zero.
                    sfactor(iSeason) = denomx(iSeason) / Numerx(iSeason)
                    If sfactor(iSeason) = 0 Then
                        sfactor(iSeason) = 0.00000001
                    End If
                    sfSum = sfSum + sfactor(iSeason)
                Next iSeason
                ' scale factors
                If results.optScale1.Checked = True Then
                    ' When scaling is chosen, multiplicative factors are rescaled to sum to period
                    ' and additive factors are shifted to sum to zero. For factors 1.2, 0.9, 1.0
                    ' and 1.1 (sum 4.2) each is multiplied by 4/4.2, so 1.2 becomes about 1.143.
                    If method = 8 Then
                        For iSeason As Integer = 1 To period
                            sfactor(iSeason) = period * sfactor(iSeason) / sfSum
                        Next iSeason
                    Else
                        For iSeason As Integer = 1 To period
                            sfactor(iSeason) = sfactor(iSeason) - sfSum / (period)
                        Next iSeason
                    End If
                End If
                ' Every row, including the end rows without an average, gets its season's factor,
                ' which is divided out or subtracted to give the deseasonalized series in column
                ' 6.
                For i = 1 To nrows
                    seasonIdx = i Mod period
                    If seasonIdx = 0 Then seasonIdx = period
                    a(i, jfactor) = sfactor(seasonIdx)
                    If method = 8 Then
                        a(i, jsmooth) = a(i, jdata) / a(i, jfactor)
                    Else
                        a(i, jsmooth) = a(i, jdata) - a(i, jfactor)
                    End If
                Next i

                ' Get the regression line using the smoothed values vs time
                jdata = 6 : jTime = 2 : jxy = 12 : jxsq = 13 : jfore = 7
                ' The regression is fitted to the deseasonalized column 6 against time, with
                ' working sums in columns 12 and 13 and the trend line in column 7.
                ycname(jfore) = "Unadjusted forecast"
                ForeRegression()
                ' The factors are put back into the trend line, multiplied for method 8 and added
                ' for method 9, giving the adjusted forecast in column 8 and errors in columns 9
                ' to 11.
                SAP = 8 : jerr = 9 : jabs = 10 : jesq = 11
                ycname(SAP) = "Adjusted forecast"
                For i = 1 To nrows
                    If method = 8 Then
                        a(i, SAP) = a(i, jfore) * a(i, jfactor)
                    Else
                        a(i, SAP) = a(i, jfore) + a(i, jfactor)
                    End If
                Next i

                ' repeat to get the correlation coefficient
                jdata = 1 : jTime = SAP : jxy = 12 : jxsq = 13
                ' Pointing jTime at the adjusted forecast column makes foreCorrelation compare the
                ' data with the adjusted forecast instead of with time.
                foreCorrelation()
                ' Time goes back to column 2, and the adjusted forecast becomes the column that
                ' the error step compares with the data.
                jTime = 2 : row_start_errorcomp = 1
                jfore = SAP

            Case 1, 2
                ' For method 1 each window length from 1 to nrows is tried in turn, and its error
                ' measures are stored by length in the fore_* arrays, with -9876 where no forecast
                ' could be made.
                If method = 1 Then
                    For period = 1 To nrows
                        foreBeginMAcomputations(forct, period)

                        ' computes the errors
                        foreComputeErrors(forct)

                        ' Degrees of freedom for the standard error are nrows-period-2, or
                        ' nrows-period-1 under Krajewski. With 12 rows and period 3 that is 7, so
                        ' stderr = sqrt(sum of squared errors / 7); a value that is not positive
                        ' gives -9876.
                        j = nrows - period - 2
                        If Krajewski Then
                            j = nrows - period - 1
                        End If
                        If (forct > 0) Then
                            fore_mad(period) = a(jx, jabs)
                            fore_error(period) = a(jx, jerr)
                            fore_square(period) = a(jx, jesq)
                            If (j > 0) Then
                                fore_stderr(period) = sqr(a(imx, jesq) / j)
                            Else
                                fore_stderr(period) = -9876
                            End If
                            fore_MAPE(period) = a(jx, jMape)
                        Else
                            fore_mad(period) = -9876
                            fore_error(period) = -9876
                            fore_square(period) = -9876
                            fore_stderr(period) = -9876
                            fore_MAPE(period) = -9876
                        End If
                    Next period
                End If
                ' The chosen length is computed last, so the columns of a hold that run and not
                ' the final trial.
                period = val1oh
                foreBeginMAcomputations(forct, period)

            Case 3, 4
                '
                ' Calculate exponential smoothing forecasts and the errors
                ' If a starting forecast is given then "fore_start_given=true" and the row
                ' where the forecast will start is remembered.
                '
                alpha = val1oh : multiple_solutions = True
                ' Any positive value in column 3 is taken as a user-given starting forecast, and
                ' the first such row sets where smoothing begins.
                results.solutionNote.Text = ""
                For aCol = 1 To nrows
                    If a(aCol, 3) > 0 Then GoTo foreHere1
                Next aCol
                ' With no start given, the first data value becomes the first forecast, smoothing
                ' begins at row 2 and errors are counted from row 2; Taylor keeps row 2, while
                ' Krajewski may pick a later row.
                fore_start_given = False
                row_start_errorcomp = 2
                If Krajewski And Val(krmErrorStart) > row_start_errorcomp Then
                    row_start_errorcomp = krmErrorStart
                End If
                If Taylor Then row_start_errorcomp = 2
                m2 = 2
                a(1, 3) = a(1, jdata)  ' set first value of forecast
                expoalpha_value = 0 : aCol = 1
                GoTo formold
' With a start at row aCol, errors begin there and smoothing at the next row; the starting level
' and trend are saved from columns 3 and 4.
foreHere1:      fore_start_given = True
                row_start_errorcomp = aCol
                m2 = aCol + 1
                expoalpha_row = aCol
                expoalpha_value = a(aCol, 3)
                expobeta_value = a(aCol, 4)
formold:
                ' Method 4 uses the second scroll value as its trend constant; 0 or less falls
                ' back to simple smoothing.
                If method = 4 Then smoothedt = smoothede
                If smoothedt <= 0 Then
                    jfore = 3
                    jerr = 4
                    jabs = 5
                    jesq = 6

                    ' alpha is swept from 0 to 1 in steps of 0.01, and each run's measures are
                    ' stored at index alpha*100 rounded to an integer, so alpha 0.25 uses index
                    ' 25.
                    alphasave = alpha
                    minmad = 1E+30
                    minmse = 1E+30
                    alpha = 0
                    Do While alpha <= 1
                        j = nrows - 2
                        n = m2
                        foreExpoSmooth(n, alpha)
                        ' the number of data points to use for error calc's adjusted for start point
                        nErr = nrows - row_start_errorcomp + 1

                        foreComputeErrors(forct)

                        period = alpha * 100
                        If (forct > 0) Then
                            fore_mad(period) = a(jx, jabs)
                            fore_error(period) = a(jx, jerr)
                            fore_square(period) = a(jx, jesq)
                            If (j > 0) Then
                                fore_stderr(period) = stderr
                            Else
                                fore_stderr(period) = -9876
                            End If
                            fore_MAPE(period) = a(jx, jMape)
                        Else
                            fore_mad(period) = -9876
                            fore_error(period) = -9876
                            fore_square(period) = -9876
                            fore_stderr(period) = -9876
                            fore_MAPE(period) = -9876
                        End If
                        ' The strict comparison keeps the smallest alpha on ties. bestalpha has
                        ' the lowest MAD and bestbeta holds the alpha with the lowest MSE.
                        If fore_mad(alpha * 100) < minmad Then
                            minmad = fore_mad(alpha * 100)
                            bestalpha = alpha
                        End If
                        If fore_square(alpha * 100) < minmse Then
                            minmse = fore_square(alpha * 100)
                            bestbeta = alpha
                        End If
                        alpha = alpha + 0.01
                    Loop
                    n = m2
                    ' A nonzero alpha from the user is kept. An alpha of 0 asks for the best alpha
                    ' by MAD, which is written back to the first scroll box and reported together
                    ' with the best alpha by MSE.
                    If alphasave > 0 Then
                        alpha = alphasave
                    Else
                        alpha = bestalpha
                        ' display best alpha on output screen
                        results.scrollTexts1.Value = Format(bestalpha, "0.##")
                        showNote = True
                        results.solutionNote.Text = "The best alpha based on the MAD is " & _
                               Format(alpha, "#.##") & _
                               ". The best Alpha based on the MSE is " & Format(bestbeta, "#.##") & "."
                    End If
                    ' write the forecasts with the chosen smoothing constant
                    foreExpoSmooth(n, alpha)
                Else
                    ' assign column labels
                    jdata = 1
                    ' Trend-adjusted layout: smoothed level in column 3, trend in 4, forecast in 5
                    ' and errors in 6 to 8.
                    junadj = 3 : jtrnd = 4
                    jfore = 5 : jerr = 6 : jabs = 7 : jesq = 8
                    ' Render gives the start row its own forecast of level plus trend. Otherwise a
                    ' given start moves error counting one row later, because the first forecast
                    ' lands on the next row.
                    If (Render) Then
                        n = aCol
                        a(n, jfore) = a(n, junadj) + a(n, jtrnd)
                    Else
                        If fore_start_given = True Then
                            row_start_errorcomp = row_start_errorcomp + 1
                        End If
                    End If
                    n = aCol + 1
                    trnd = 6
                    ' The start row's trend is copied into column 6 of the next row.
                    a(aCol + 1, 6) = a(aCol, 4)
                    tmp5 = 0
                    '   renders zt on line n-1 and Tt on line n
                    If Not Taylor And Not Render Then a(n, jfore) = a(n - 1, junadj) + a(n - 1, jtrnd)
                    ' Outside the Taylor and Render variants, the first forecast is the level plus
                    ' trend from the row before. The loop runs to nrows+1 so the forecast for the
                    ' period after the data is also produced, and errors are written only for rows
                    ' with data.
                    Do While n <= nrows + 1
                        ' Taylor: the level moves toward the previous data by alpha, the trend
                        ' smooths the change in level, and forecast = level + trend on the same
                        ' row.
                        If (Taylor) Then
                            a(n, junadj) = a(n - 1, junadj) + _
                             alpha * (a(n - 1, jdata) - a(n - 1, junadj))  'zt
                            a(n, 4) = (1 - smoothedt) * a(n - 1, 4) + _
                              smoothedt * (a(n, 3) - a(n - 1, 3))     'Tt
                            a(n, jfore) = a(n, junadj) + a(n, jtrnd)    ' Ft + Tt
                            If (n <= nrows) Then
                                ' renders et, etc
                                a(n, jerr) = a(n, jdata) - a(n, jfore)
                            End If
                        ElseIf (Render) Then
                            ' renders zt on line n and Ft and Tt on line n
                            a(n, junadj) = alpha * a(n - 1, jdata) + (1 - alpha) * (a(n - 1, junadj) + a(n - 1, jtrnd))
                            ' Render: the level blends the previous data with the previous level
                            ' plus trend, and the trend smooths the change in level.
                            a(n, 4) = smoothedt * (a(n, junadj) - a(n - 1, junadj)) + (1 - smoothedt) * (a(n - 1, 4))
                            a(n, jfore) = (a(n, junadj) + a(n, jtrnd))
                            If (n <= nrows) Then
                                ' renders et, etc
                                a(n, jerr) = a(n, jdata) - a(n, jfore)
                            End If
                        Else
                            ' renders zt+1 on line n
                            a(n, junadj) = alpha * a(n, jdata) + (1 - alpha) * (a(n - 1, junadj) + a(n - 1, jtrnd))
                            ' Default: level and trend use the data of row n, and their sum is the
                            ' forecast for row n+1, so each forecast uses data only up to the row
                            ' before.
                            a(n, jtrnd) = smoothedt * (a(n, junadj) - a(n - 1, junadj)) + (1 - smoothedt) * (a(n - 1, jtrnd))
                            a(n + 1, jfore) = (a(n, junadj) + a(n, jtrnd))
                        End If
                        n = n + 1
                    Loop
                End If
        End Select

        '
        ' Compute forecast errors
        '
        foreComputeErrors(forct)
        ' Errors are filled for the chosen forecast column; foreAverages then divides the totals
        ' and jumps on to foreTitles.
        GoTo foreAverages

' Reached from foreAverages on both the single-variable and the s495 paths; names the error
' columns and the rows below the data, then lays out the summary grid.
foreTitles:
        ' Define titles for the forecast error measures
        '
        If method = 10 Then ycname(jabs - 2) = "Forecast"

        ' Labels are written at whatever columns the branch assigned, so they follow each method's
        ' layout.
        ycname(jabs) = " |Error|"
        ycname(jesq) = " Error^2"
        ycname(jMape) = "|Pct Error|"

        If (method < 7) Then ycname(jfore) = "Forecast"

        ycname(jerr) = " Error"
        ycname(jErrDif) = "(E-Ebar)^2"
        ' The total and average rows are labelled after the last period.
        yrname(1 + (nrows)) = "TOTALS"
        yrname(2 + (nrows)) = "AVERAGE"

        If ((method = 4) And (smoothedt > 0)) Then
            ycname(3) = "Unadjusted forecast"
            ycname(4) = "   Trend"
            ycname(5) = "Adjusted forecast"
            ycname(6) = "   Error"
            If Render Then
                ycname(3) = "Smoothed Frcst, Ft"
                ycname(4) = "Smoothed Trend, Tt"
                ycname(5) = "Frcst Inc Trend,FITt"
                ycname(6) = "   Error"
            End If
        End If
        If method = 5 Or method = 6 Then
            ycname(3) = "     x^2"
            ycname(4) = "   x * y"
        End If
        If method >= 8 And method < 10 Then
            If minmaxtog = 1 Then
                ycname(3) = "CTD MA"
            Else
                ycname(3) = "Overall average"
            End If
            ycname(4) = "RATIO"
            ycname(5) = "SEASONAL"
            ycname(6) = "SMOOTHED"
            If method = 9 Then ycname(4) = "DIFFERENCE"
        End If
        aCol = yPOMStrt
        mstart = 2
        ' nrowend and iaddon count the extra rows below the data: 4 and 2 normally, 6 and 3 for
        ' regression methods and for submodel 2.
        nrowend = 4
        If method = 5 Or method = 6 Then nrowend = 6
        If submodel = 2 Then nrowend = 6
        lastRow = nrows + nrowend
        iaddon = 2
        If method = 5 Or method = 6 Then iaddon = 3
        If submodel = 2 Then iaddon = 3
        ' The rows after the averages are labelled for the regression coefficients.
        yrname(4 + nrows) = "Intercept"
        If submodel = 2 Then yrname(4 + nrows) = "Betas"
        yrname(5 + nrows) = "Slope"
        ' Get title row
        nrowstart = 7
        mcols = 2

        '
        ' Now get the forecast equation when x is not a function of time.
        '

        If method = 5 Or method = 6 Or method >= 8 And Not (method = 10) Then
            ' The condition covers methods 5 and 6 and methods 8 and above other than 10, since
            ' And binds tighter than Or. With evenly spaced time values fore_timedif keeps the
            ' step (times 1, 2, 3 give 1) and the grid gets extra columns for future periods; any
            ' uneven gap sets it to 0 and skips the wider layout.
            jTime = 2
            nrowstart = 10
            If (method = 6 And Not (value1 = 0)) Then nrowstart = 12
            ' Check to see if there is only one period given between all time periods.
            ' If so, then fore_timedif has the interval between time periods, otherwise
            '  fore_timedif = 0.
            fore_timedif = a(2, jTime) - a(1, jTime)
            For i = 3 To nrows
                If a(i, jTime) - a(i - 1, jTime) <> fore_timedif Then
                    fore_timedif = 0
                    GoTo foreextr3
                End If
            Next i

            mcols = 4
            If method >= 8 Then mcols = 6
foreextr3:
        End If
        ' nrowstart fixes the number of summary rows, and the grid gets nrowstart+1. For submodel
        ' 2 with 2 variables that is 13 rows, matching the coefficient and statistics rows written
        ' below; method 10 drops to 5, leaving six error rows.
        If submodel = 2 Then nrowstart = 8 + ncols + 2
        If submodel = 1 And method >= 5 And method < 10 Then nrowstart = 13
        If submodel = 1 And method = 6 And value1 = 0 Then nrowstart = 11
        If submodel = 1 And method = 10 Then
            nrowstart = nrowstart - 2
            mcols = 2
        End If

        ' The grid is created before any writes, so its row count limits which of the labels below
        ' appear.
        ssCreate(problem1, nrowstart + 1, mcols)
        problem1.Columns(0).HeaderText = "Measure"
        If Krajewski Then problem1.Columns(0).HeaderText = "Error Measure"
        problem1.Columns(1).HeaderText = "Value"
        ssSetGridSizes(problem1, 1.2, 0, 0)
        ssAllowInput(problem1, 0)
        For col = 1 To problem1.ColumnCount - 1
            ssColumnforeColor(problem1, col, solClranswer)
        Next col

        ' Future-period columns appear only with even time spacing; the seasonal methods add
        ' factor and adjusted-forecast columns.
        If method >= 5 And method < 10 And fore_timedif > 0 Then
            problem1.Columns(2).HeaderText = "Future Period"
            problem1.Columns(3).HeaderText = "Forecast"
            problem1.Columns(2).DefaultCellStyle.ForeColor = problem1.Columns(0).DefaultCellStyle.ForeColor
            problem1.Columns(2).Width = problem1.Columns(1).Width * 0.7
            If (method = 8 Or method = 9) Then
                problem1.Columns(3).HeaderText = "Unadjusted Forecast"
                problem1.Columns(4).HeaderText = "Seasonal Factor"
                problem1.Columns(5).HeaderText = "Adjusted Forecast"
            End If
        End If

        output1.lblTitle.Text = yptitle + " " + set_firstChar(yptitle, "summary")
        ' For weighted moving averages, the weights held in column 0 of the first value1 rows are
        ' joined into wtline.
        If submodel = 1 And method = 2 Then
            ' If weights were used, then insert the weight values
            Title = yptitle + ":"
            wtline = "weights = "
            For col = 1 To value1
                wtline = wtline & Str(a(col, 0))
                If col < value1 Then wtline = wtline & ","
            Next col
            If abs(openw - 1) > 0.01 Then wtline = wtline & " NOTE:Weights have been scaled"
        End If
        readytoload = True
        problem1.Refresh()

        If Not readytoload Then Exit Sub

        ' Each grid row is filled by its 1-based number i1. Seasonal output from methods 7 and 8
        ' is redirected to forPrintit, and submodel 3 to 1570.
        For irow = 0 To problem1.RowCount - 1
            If Krajewski And submodel = 1 And (method = 7 Or method = 8) Then GoTo forPrintit
            If Not Krajewski And submodel = 1 And method = 7 Then GoTo forPrintit
            If submodel = 3 Then GoTo 1570
            i1 = irow + 1
            Select Case i1
                Case 1
                    ' Krajewski shows the cumulative error from the totals row; otherwise row 1 is
                    ' a heading.
                    If Krajewski = False Then
                        ssRowCellForeColor(problem1, irow, 0, solClranswer2)
                        problem1.Item(0, irow).Value = "Error Measures"
                    Else
                        problem1.Item(0, irow).Value = "CFE (Cumulative Forecast Error)"
                        problem1.Item(1, irow).Value = hFrmt(a(nrows + 1, jerr))
                    End If
                Case 2
                    If Krajewski = False Then
                        problem1.Item(0, irow).Value = "Bias (Mean Error)"
                        problem1.Item(1, irow).Value = hFrmt(a(nrows + 2, jerr))
                    Else
                        problem1.Item(0, irow).Value = "Average Forecast Error (mean bias)"
                        problem1.Item(1, irow).Value = hFrmt(a(nrows + 2, jerr))
                    End If
                Case 3
                    problem1.Item(0, irow).Value = "MAD (Mean Absolute Deviation)"
                    problem1.Item(1, irow).Value = hFrmt(a(nrows + 2, jabs))
                Case 4
                    problem1.Item(0, irow).Value = "MSE (Mean Squared Error)"
                    problem1.Item(1, irow).Value = hFrmt(a(nrows + 2, jesq))
                ' The label carries the denominator used for the standard error, and NA is shown
                ' when that denominator is not positive.
                Case 5
                    problem1.Item(0, irow).Value = "Standard Error " & _
                    "(denom=n-2=" & Trim(Str(se_denom)) & ")"
                    If Krajewski And submodel = 1 And (method <= 4 Or method = 10) Then
                        problem1.Item(0, irow).Value = "Standard Deviation of Errors"
                    End If
                    If submodel = 2 And (ncols - 1) > 0 Then
                        problem1.Item(0, irow).Value = _
                            "Standard Error " & _
                            "(denom=n-2-" & Trim(Str(ncols - 1)) & "=" & hFrmt(se_denom) & ")"
                    End If
                    If (submodel = 1 And (method = 7 Or method = 8)) Then
                        problem1.Item(0, irow).Value = "Standard Error " & _
                                "(denom=n-2-" & Trim(value1) & "=" & hFrmt(se_denom) & ")"
                    End If
                    If se_denom > 0 Then
                        problem1.Item(1, irow).Value = hFrmt(stderr)
                    Else : problem1.Item(1, irow).Value = "NA"
                    End If
                Case Is >= 6
                    Select Case submodel
                        Case 1
                            Select Case i1
                                Case 6
                                    problem1.Item(0, irow).Value = "MAPE (Mean Absolute Percent Error)"
                                    ' MAPE is stored as a fraction and shown here as a percentage.
                                    problem1.Item(1, irow).Value = hFrmt(100 * a(nrows + 2, jMape)) & "%"
                                Case 7
                                    ssRowCellForeColor(problem1, irow, 0, solClranswer2)
                                    If method <= 4 Then
                                        problem1.Item(0, irow).Value = "Forecast"
                                    Else
                                        problem1.Item(0, irow).Value = "Regression line"
                                        If method >= 7 Then problem1.Item(0, irow).Value = _
                                            "Regression line (unadjusted forecast)"
                                    End If
                                Case 8
                                    If method <= 4 Then
                                        problem1.Item(0, irow).Value = "next period"
                                        problem1.Item(1, irow).Value = hFrmt(a(nrows + 1, jfore))
                                    Else
                                        ' Regression methods show the line as y = aa + bbf * x
                                        ' over rows 8 and 9, with the sign written so that a
                                        ' negative slope reads correctly.
                                        problem1.Item(0, irow).Value = ycname(1) & " = " & hFrmt(aa)
                                    End If
                                Case 9
                                    If (bbf >= 0) Then
                                        problem1.Item(0, irow).Value = " + " & hFrmt(bbf) & " * " & _
                                            ycname(2)
                                    Else
                                        problem1.Item(0, irow).Value = hFrmt(bbf) & " * " & _
                                        ycname(2)
                                    End If
                                Case 10
                                    ssRowCellForeColor(problem1, irow, 0, solClranswer2)
                                    problem1.Item(0, irow).Value = "Statistics"
                                Case 11
                                    problem1.Item(0, irow).Value = "Correlation coefficient"
                                    problem1.Item(1, irow).Value = hFrmt(corr)
                                Case 12
                                    problem1.Item(0, irow).Value = "Coefficient of determination (r^2)"
                                    problem1.Item(1, irow).Value = hFrmt(corr * corr)
                                Case 13
                                    ' Rows 13 and 14 show a forecast at x = value1 only for method
                                    ' 6 with value1 > 0; for aa = 10, bbf = 2 and value1 = 5 it is
                                    ' 20. Otherwise these labels are skipped.
                                    If Not (method = 6 And value1 > 0) Then GoTo forExtraPolation
                                    ssRowCellForeColor(problem1, irow, 0, solClranswer2)
                                    problem1.Item(0, irow).Value = "Forecast"
                                Case 14
                                    If Not (method = 6 And value1 > 0) Then GoTo forExtraPolation
                                    problem1.Item(0, irow).Value = "x =" & Str(value1)
                                    problem1.Item(1, irow).Value = Str(aa + bbf * value1)
                            End Select
                        Case 2
                            Select Case i1
                                ' Case Is >= 9 + ncols is tested before Case Is >= 9, so the
                                ' statistics rows follow the coefficients. With ncols = 2, rows 9
                                ' and 10 hold the betas, 11 the heading, 12 the correlation and 13
                                ' r^2.
                                Case Is >= 9 + ncols
                                    If (i1 = 9 + ncols) Then
                                        ssRowCellForeColor(problem1, irow, 0, solClranswer2)
                                        problem1.Item(0, irow).Value = "Statistics"
                                    End If
                                    If (i1 = 10 + ncols) Then
                                        problem1.Item(0, irow).Value = "Correlation coefficient"
                                        problem1.Item(1, irow).Value = hFrmt(corr)
                                    End If
                                    If (i1 = 11 + ncols) Then
                                        problem1.Item(0, irow).Value = "Coefficient of determination (r^2)"
                                        problem1.Item(1, irow).Value = hFrmt(corr * corr)
                                    End If
                                Case 6
                                    problem1.Item(0, irow).Value = "MAPE (Mean Absolute Percent Error)"
                                    problem1.Item(1, irow).Value = hFrmt(a(nrows + 2, jMape))
                                Case 7
                                    ssRowCellForeColor(problem1, irow, 0, solClranswer2)
                                    problem1.Item(0, irow).Value = "Regression line"
                                Case 8
                                    ' Row 8 shows the intercept; a row i1 from 9 shows beta i1-8
                                    ' with the name of column i1-7, so row 9 pairs beta 1 with
                                    ' ycname(2).
                                    trmm0 = bbb(0, 1)
                                    problem1.Item(0, irow).Value = ycname(1) & " = " & hFrmt(trmm0)
                                Case Is >= 9
                                    If bbb(i1 - 8, 1) >= 0 Then
                                        teste = " + "
                                    Else
                                        teste = ""
                                    End If
                                    trmm0 = bbb(i1 - 8, 1)
                                    problem1.Item(0, irow).Value = teste & hFrmt(trmm0) & _
                                        " * " & ycname((i1 - 7))
                            End Select
                    End Select 'select submodel
            End Select 'select case i1
forExtraPolation:
            ' Summary rows also carry a future forecast in columns 2 onward, where grid row i1 is
            ' the time i1 steps past the last time value. The seasonal methods apply the factor of
            ' season (i1+nrows) Mod value1, with 0 meaning value1; with 12 rows and value1 = 4, i1
            ' = 1 uses season 1.
            If (fore_timedif > 0) Then
                If method = 5 Or method = 6 Or method = 8 Or method = 9 Then
                    trmm0 = aa + bbf * (i1 * fore_timedif + a(nrows, jTime))
                    If method >= 8 Then
                        seasonIdx = (i1 + nrows) Mod value1
                        If seasonIdx = 0 Then seasonIdx = value1
                        If method = 8 Then
                            mulFact = trmm0 * sfactor(seasonIdx)
                        Else
                            mulFact = trmm0 + sfactor(seasonIdx)
                        End If
                        ' The first future period's unadjusted and adjusted values are kept in
                        ' xtemp and xnextadj.
                        If i1 = 1 Then xtemp = trmm0 : xnextadj = mulFact
                    End If
                    problem1.Item(2, irow).Value = hFrmt(i1 * fore_timedif + a(nrows, jTime))
                    problem1.Item(3, irow).Value = hFrmt(trmm0)
                    If method >= 8 Then
                        problem1.Item(4, irow).Value = hFrmt(sfactor(seasonIdx))
                        problem1.Item(5, irow).Value = hFrmt(mulFact)
                    End If
                End If
            End If
        Next irow
        ' Return the cell column width to default value
        ssSetGridSizes(problem1, 0, 0, 0)
        ssAllowInput(problem1, 0)
        ' A method switched from 0 at the start is put back to 0 here.
        If methodChange = 0 Then Exit Sub
        method = 0
        Exit Sub

1570:   ' Print selected variable and observation number
        ' Writes the label and values for this grid row; the totals row is coloured and its column
        ' 1 left blank. Any row other than 0 ends the procedure here.
        i = irow
        problem1.Item(0, irow).Value = yrname(i)
        For col = 1 To ncols
            If i = nrows + 1 Then ssRowCellForeColor(problem1, irow, col, solClranswer2)

            If i <= nrows Or col >= 2 Then
                problem1.Item(col, irow).Value = hFrmt(a(i, col))
            End If
        Next col
        If i <> 0 Then Exit Sub
        ' The next block names columns when no data is present.
        For col = 2 To ncols
            ' With no data in row 0, the remaining column headers get placeholder text.
            problem1.Columns(col).HeaderText = "xxxx"
        Next col
        Exit Sub

forNegativeNumber:
        ' Reached when a moving-average window sums to zero; the error routine gets code -30,
        ' solution_error is set, and the procedure exits before any output.
        emes1 = "Can not decompose when demand surrounding a period is 0. Examine period " & Str(i)
        errNum = 30
        voh = errors(-errNum, emes1)
        solution_error = True
        Exit Sub

s495:
        ' multiple regression trends
        ' zero sums for regression
        For col = 1 To ncols + 10
            ' Multiple regression: the totals row is cleared over ncols+10 columns, then sums of
            ' the y column and the ncols x columns are built. The averages are recomputed after
            ' each row, so they are correct once the loop ends.
            a(imx, col) = 0
        Next col
        ' form the sums for the regression
        For i = 1 To nrows
            For col = 1 To ncols + 1
                a(imx, col) = a(imx, col) + a(i, col)
            Next col
            For col = 1 To ncols + 1
                a(jx, col) = a(imx, col) / nrows
            Next col
        Next i
        ' compute error measures and error sums.
        ' Column ncols+2 holds forecast.
        jfore = ncols + 2
        ' Result columns follow the data: with ncols = 2 (data in 1 to 3) the forecast is in 4,
        ' error 5, |error| 6, error^2 7, percent error 8, and the SST, SSE and SSR terms in 9 to
        ' 11.
        jerr = jfore + 1
        jabs = jerr + 1
        jesq = jabs + 1
        jMape = jesq + 1
        jSST = jMape + 1
        jSSE = jSST + 1
        jSSR = jSSE + 1

        tmp5 = 0 : tmp4 = 0 : tmp3 = 0
        row_start_errorcomp = 1
        imx = nrows + 1
        a(imx, jMape) = 0 : a(imx, jerr) = 0 : a(imx, jesq) = 0 : a(imx, jabs) = 0
        a(imx, jMape) = 0 : a(imx, jerr) = 0 : a(imx, jesq) = 0 : a(imx, jabs) = 0

        anovaSST = 0 : anovaSSE = 0 : anovaSSR = 0
        For i = 1 To nrows
            ' Each forecast is bbb(0,1) plus the sum of bbb(col,1) times x; the residual and its
            ' absolute and squared values go into the row and are added to the totals.
            dlw = bbb(0, 1)
            For col = 1 To ncols
                xval = a(i, col + 1) : dlw = dlw + bbb(col, 1) * xval
            Next col
            a(i, jfore) = dlw
            residual = a(i, 1) - a(i, jfore) : a(i, jerr) = residual
            a(i, jabs) = abs(residual) : a(i, jesq) = residual * residual
            ' Percent error is set only for positive actual values, which also keeps the division
            ' away from zero.
            If a(i, 1) > 0 Then a(i, jMape) = abs(residual / a(i, 1))
            a(i, jSST) = (a(i, 1) - a(jx, 1)) ^ 2
            a(i, jSSE) = (a(i, 1) - a(i, jfore)) ^ 2
            a(i, jSSR) = (a(i, jfore) - a(jx, 1)) ^ 2
            d1 = a(i, 1) : d2 = a(jx, 1) : sstTerm = (d1 - d2) ^ 2
            d1 = a(i, 1) : d2 = a(i, jfore) : sseTerm = (d1 - d2) ^ 2
            d1 = a(i, jfore) : d2 = a(jx, 1) : ssrTerm = (d1 - d2) ^ 2

            ' Updated error measures.
            a(imx, jerr) = a(imx, jerr) + residual
            a(imx, jesq) = a(imx, jesq) + residual * residual
            a(imx, jabs) = a(imx, jabs) + abs(residual)
            a(imx, jMape) = a(imx, jMape) + a(i, jMape)
        Next i
        ' A Double copy of the data in anova repeats the sums of squares about the mean, storing
        ' each row's SST, forecast, SSE and SSR terms after the data columns.
        ReDim anova(nrows + 1, ncols + 1 + 4)
        anovaSST = 0 : anovaSSE = 0 : anovaSSR = 0
        For i = 1 To nrows
            For col = 1 To ncols + 1
                anova(i, col) = a(i, col)
            Next col
        Next i
        For i = 1 To nrows : ssum = ssum + anova(i, 1) : Next i
        dnrows = nrows
        davg = ssum / dnrows
        For i = 1 To nrows
            dlw = bbb(0, 1)
            For col = 1 To ncols
                xval = a(i, col + 1) : dlw = dlw + bbb(col, 1) * xval
            Next col
            anova(i, ncols + 1 + 2) = dlw
            d1 = anova(i, 1) : d2 = davg : sstTerm = (d1 - d2) ^ 2
            anova(i, ncols + 1 + 1) = sstTerm
            anovaSST = anovaSST + sstTerm
            d1 = anova(i, 1) : d2 = dlw : sseTerm = (d1 - d2) ^ 2
            anova(i, ncols + 1 + 3) = sseTerm
            anovaSSE = anovaSSE + sseTerm
            d1 = dlw : d2 = davg : ssrTerm = (d1 - d2) ^ 2
            anova(i, ncols + 1 + 4) = ssrTerm
            anovaSSR = anovaSSR + ssrTerm
        Next i
        ' F = (SSR/ncols) / (SSE/(nrows-ncols-1)); with SSR 80, SSE 20, 10 rows and 2 variables, F
        ' = 40 / (20/7) = 14. A perfect fit (SSE 0) leaves F unset.
        If anovaSSE > 0 Then
            anovaF = anovaSSR / ncols / (anovaSSE / (nrows - ncols - 1))
            anovaFpercent = foreFishF(anovaF, ncols, nrows - ncols - 1)
        End If
        ' The n-k-1 degrees of freedom become the standard error's denominator, shown in the
        ' summary label.
        j = nrows - ncols - 1
        se_denom = j
        If (method = 1 And submodel = 10) Then j = nrows - 1
        If Krajewski And method = 10 Then j = nrows - 1
        If j > 0 Then   ' number of degrees of freedom
            stderr = sqr(a(imx, jesq) / j)
        Else
            MsgBox("Standard error can not be computed - not enough data points", MsgBoxStyle.OkOnly)
        End If
        ' The next block of code computes the correlation coefficient.
        sumxy = 0 : sumx2 = 0 : sumy2 = 0 : sumx = 0 : sumy = 0
        ' With one x variable the correlation is taken between y and x; with more it is taken
        ' between y and the fitted forecast.
        kQ = 2 : If ncols > 1 Then kQ = jfore
        For i = 1 To nrows
            sumx = sumx + a(i, kQ)
            sumy = sumy + a(i, 1)
            sumxy = sumxy + a(i, 1) * a(i, kQ)
            sumx2 = sumx2 + a(i, kQ) * a(i, kQ)
            sumy2 = sumy2 + a(i, 1) * a(i, 1)
        Next i
        ' Pearson correlation from raw sums; if either series has no spread, the denominator is 0
        ' and corr stays 0.
        fsum = nrows * sumxy - sumx * sumy
        ysum = (nrows * sumx2 - sumx * sumx) * (nrows * sumy2 - sumy * sumy)
        ysum = sqr(ysum)
        corr = 0
        If ysum > 0 Then corr = fsum / ysum

foreAverages:
        ' average error measures over the periods used
        forct = nrows - row_start_errorcomp + 1
        ' Errors are averaged over the periods actually scored: 12 rows scored from row 2 gives
        ' 11. With no scored period the averages are left untouched.
        errFlag = 0
        If forct <= 0 Then GoTo foreTitles
        errFlag = 1
        a(jx, jerr) = a(imx, jerr) / forct
        a(jx, jabs) = a(imx, jabs) / forct
        a(jx, jesq) = a(imx, jesq) / forct
        a(jx, jMape) = a(imx, jMape) / forct
        GoTo foreTitles

endall:
        ' Print out the data and the forecast row
        For col = 2 To ncols
            ' Submodel 3: each column from 2 gets a(0,1) plus the sum of column 1 times that
            ' column, written into the row after the data as its forecast.
            dotsum = a(0, 1)
            For i = 1 To nrows
                dotsum = dotsum + a(i, 1) * a(i, col)
            Next i
            a(nrows + 1, col) = dotsum
        Next col
        ' The grid has rows 0 to nrows+1. The forecast row is coloured, column 1 shows data rows
        ' only, and row 0 shows placeholders in columns 2 onward.
        ssCreate(problem1, nrows + 2, ncols + 1)
        For col = 1 To ncols
            problem1.Columns(col).HeaderText = ycname(col)
        Next col
        yrname(nrows + 1) = "Forecast"
        ssSetGridSizes(problem1, 1.2, 0, 0)
        ssAllowInput(problem1, 0)

        For irow = 0 To nrows + 1
            i = irow
            problem1.Item(0, irow).Value = yrname(i)
            For col = 1 To ncols
                If i = nrows + 1 Then ssRowCellForeColor(problem1, irow, col, solClranswer)

                If (i <= nrows) Or (col >= 2) Then
                    problem1.Item(col, irow).Value = (hFrmt(a(i, col)))
                End If
            Next col
            If i = 0 Then
                For col = 2 To ncols
                    problem1.Item(col, irow).Value = "xxxx"
                Next col
            End If
        Next irow
        Exit Sub

forOutputSeasonal:
        ' number of periods in each seasonal cycle
        jdata = 1 : jTime = 2 : jfore = 0
        jdeseason = 3 : jratio = 4 : jfactor = 5 : jsmooth = 6
        SAP = 8 : jerr = 9 : jabs = 10 : jesq = 11
        ' Reached for method 7, and for methods 8 and 9 under Krajewski with submodel 1. The
        ' season count comes from the first scroll box, and the year count is nrows divided by it,
        ' rounded to an Integer.
        nSeasons = Val(results.scrollTexts1.Text)
        nyears = nrows / nSeasons
        ' krmDecomp is indexed by season, year and layer. Layer 1 holds the data with annual total
        ' and average rows after the seasons; layer 2 holds ratios or differences, with the index
        ' in year column nyears+1 and the season's forecast share in nyears+2.
        ReDim krmDecomp(nSeasons + 2, nyears + 3, 2)
        ReDim Dsum(nSeasons), smrt1(nSeasons)
        '
        ' the next block forms the transpose of the original data,
        ' rows are seasons, columns are years
        '
        For i = 1 To nSeasons
            Dsum(i) = 0
            For col = 1 To nyears
                ' Period iy belongs to year col and season i: with 4 seasons, year 2 season 3 is
                ' period 7.
                iy = (col - 1) * nSeasons + i
                krmDecomp(i, col, 1) = a(iy, 1)
                Dsum(i) = Dsum(i) + a(iy, 1)
            Next col
            smrt1(i) = Dsum(i) / nyears
        Next i
        '
        ' find the sum of the observations in year
        '
        For col = 1 To nyears
            tsum = 0
            For i = 1 To nSeasons
                tsum = tsum + krmDecomp(i, col, 1)
                averageyear = averageyear + krmDecomp(i, col, 1)
            Next i
            krmDecomp(nSeasons + 1, col, 1) = tsum
            krmDecomp(nSeasons + 2, col, 1) = tsum / nSeasons
        Next col
        ' tyear is the mean of all values over every period.
        tyear = averageyear / nrows

        If Krajewski Then
            ' Krajewski: the trend is the mean yearly change in totals, (last - first)/(nyears -
            ' 1), and the forecast is the last total plus the trend, so totals 100, 120 and 150
            ' give 25 and 175. One year gives a trend of 0. Otherwise the forecast is typed by the
            ' user.
            krmTrend = If(nyears > 1, (krmDecomp(nSeasons + 1, nyears, 1) - krmDecomp(nSeasons + 1, 1, 1)) / (nyears - 1), 0)
            krmFore = krmTrend + krmDecomp(nSeasons + 1, nyears, 1)
        Else
            krmFore = Val(results.cycletext4.Text)
        End If

        ReDim sfactor(nSeasons)
        ' Method 7 divides each value by its year's average (Krajewski) or by the overall mean.
        ' The index is the mean ratio and the share is krmFore*index/nSeasons, so 400 with index
        ' 1.1 and 4 seasons gives 110.
        If (method = 7) Then   'seasonal RATIO
            For i = 1 To nSeasons
                tsum = 0
                For col = 1 To nyears
                    krmDecomp(i, col, 2) = krmDecomp(i, col, 1) / krmDecomp(nSeasons + 2, col, 1)
                    If Not Krajewski Then
                        krmDecomp(i, col, 2) = krmDecomp(i, col, 1) / tyear
                    End If
                    tsum = tsum + krmDecomp(i, col, 2)
                Next col
                ' get the averages
                krmDecomp(i, nyears + 1, 2) = tsum / nyears
                sfactor(i) = tsum / nyears
                krmDecomp(i, nyears + 2, 2) = krmFore * tsum / nyears / nSeasons
            Next i
        ElseIf (method = 8) Then 'seasonal MEAN
            For i = 1 To nSeasons
                tsum = 0
                For col = 1 To nyears
                    krmDecomp(i, col, 2) = krmDecomp(i, col, 1) - krmDecomp(nSeasons + 2, col, 1)
                    tsum = tsum + krmDecomp(i, col, 2)
                Next col
                krmDecomp(i, nyears + 1, 2) = tsum / nyears
                sfactor(i) = tsum / nyears
                krmDecomp(i, nyears + 2, 2) = krmFore / nSeasons + tsum / nyears
            Next i
        End If 'seasonal MEAN

        ycname(SAP) = "Adjusted forecast"
        ' The adjusted-forecast column is filled from columns jfore and jfactor as set above, and
        ' errors are then computed.
        For i = 1 To nrows
            If method = 7 Then
                a(i, SAP) = a(i, jfore) * a(i, jfactor)
            Else
                a(i, SAP) = a(i, jfore) + a(i, jfactor)
            End If
        Next i
        foreComputeErrors(forct)

        ' Grid layout for nSeasons = 4: rows 1-4 data, 5 totals, 6 averages, 7 blank, 8 headings,
        ' 9-12 ratios or differences, 14 trend and 15 demand forecast, across nyears+3 columns.
        ssCreate(problem1, 2 * nSeasons + 7, nyears + 3)
        problem1.Columns(0).HeaderText = "Data"

        For col = 1 To nyears
            problem1.Columns(col).HeaderText = "Year" & col.ToString()
        Next col

' Also entered from the summary loop for methods 7 and 8, which then rewrite the grid with this
' layout.
forPrintit:
        For irow = 0 To output1.Problem.RowCount - 1
            i = irow + 1
            If (i <= nSeasons) Then
                problem1.Item(0, irow).Value = yrname(i)
                For col = 1 To nyears
                    problem1.Item(col, irow).Value = (hFrmt(krmDecomp(i, col, 1)))
                Next col
            ElseIf (i = nSeasons + 1) Then
                problem1.Item(0, irow).Value = "Annual Total"
                For col = 1 To nyears
                    problem1.Item(col, irow).Value = krmDecomp(i, col, 1)
                    ssRowCellForeColor(problem1, irow, col, solClranswer2)
                Next col
            ElseIf (i = nSeasons + 2) Then
                problem1.Item(0, irow).Value = "Annual Average"
                For col = 1 To nyears
                    problem1.Item(col, irow).Value = krmDecomp(i, col, 1)
                    ssRowCellForeColor(problem1, irow, col, solClranswer2)
                Next col
            ElseIf (i = nSeasons + 3) Then
            ElseIf (i = nSeasons + 4) Then
                If method = 7 Then
                    problem1.Item(0, irow).Value = "Seasonal ratios"
                Else
                    problem1.Item(0, irow).Value = "Seasonal differences"
                End If
                For col = 1 To nyears
                    problem1.Item(col, irow).Value = "Year" & Str(col)
                Next col
                problem1.Item(nyears + 1, irow).Value = "Index"
                If krmFore > 0 Then problem1.Item(nyears + 2, irow).Value = "Forecast"
            ElseIf (i <= nSeasons + 4 + nSeasons) Then
                problem1.Item(0, irow).Value = yrname(i - nSeasons - 4)
                For col = 1 To nyears + 2
                    problem1.Item(col, irow).Value = hFrmt(krmDecomp(i - (nSeasons + 4), col, 2))
                    ' Without a demand forecast the forecast column is blanked; the index and
                    ' forecast columns are coloured as answers.
                    If krmFore = 0 Then problem1.Item(nyears + 2, irow).Value = ""
                    ssRowCellForeColor(problem1, irow, col, solClranswer2)
                Next col
                ssRowCellForeColor(problem1, irow, nyears + 2, solClranswer)
                ssRowCellForeColor(problem1, irow, nyears + 1, solClranswer)

            ElseIf i = (2 * nSeasons + 6) Then
                ' The trend row is filled only for Krajewski with centered averages chosen.
                If minmaxtog = 1 And Krajewski Then
                    problem1.Item(0, irow).Value = "Annual trend"
                    problem1.Item(1, irow).Value = hFrmt(krmTrend)
                End If
            ElseIf i = (2 * nSeasons + 7) Then
                problem1.Item(0, irow).Value = "Demand forecast"
                If krmFore > 0 Then
                    problem1.Item(1, irow).Value = hFrmt(krmFore)
                Else : problem1.Item(1, irow).Value = "none"
                End If
                ' Marks whether the demand forecast was computed or typed.
                If minmaxtog = 1 And Krajewski Then
                    problem1.Item(2, irow).Value = "Computed"
                ElseIf krmFore > 0 Then
                    problem1.Item(2, irow).Value = "User-supplied"
                Else : problem1.Item(2, irow).Value = ""
                End If
            End If

        Next irow

        ' Return the cell column width to default value
        ssSetGridSizes(output1.Problem, 0.8, 0, 0)
        ' Column widths return to the default scale and input is set to 0 for the grid.
        ssAllowInput(output1.Problem, 0)
    End Sub
End Module
