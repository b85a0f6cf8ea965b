Partial Module solvePOM

    Private tot_ABSerror, tot_Error, tot_errorSq As Object



    Sub foreComputeErrors(ByRef m As Object)
        Dim i, jErrDifCol, mae, nErr As Integer
        Dim ii As Object


        forenext = CSng(-999999)
        jMape = jesq + 1


        If submodel = 1 Then

            If method <= 4 Then
                '+++++ next period forecast  +++++++
                forenext = a(nrows + 1, jfore)
                '++++++++++++++++++++++++++++++++++++
            ElseIf method = 9 Then
                forenext = CSng(-9876)
            Else
                '+++++ next period forecast  +++++++

                fore_timedif = a(2, jTime) - a(1, jTime)
                ' The trend line is evaluated one time step past the last observation, with the
                ' step taken from the first two time values, so the times must be evenly spaced.
                forenext = aa + bbf * (fore_timedif * 1 + a(nrows, jTime))

                If method = 7 Then
                    ' Wrap the season index into 1..value1 for the period after the last row, e.g.
                    ' nrows=11, value1=4 gives 12 Mod 4 = 0, which becomes season 4.
                    i = (1 + nrows) Mod value1
                    If i = 0 Then i = value1
                    ' Multiplicative seasonality scales the trend forecast; method 8 below adds
                    ' the factor instead.
                    forenext = forenext * sfactor(i)
                End If
                If method = 8 Then
                    i = (1 + nrows) Mod value1
                    If i = 0 Then i = value1
                    forenext = forenext + sfactor(i)
                End If
                ' +++++++++++++++++++++++++++++++++++++++
            End If
        End If

        ' ===== compute errors, put in column "jerr" (# 3)
        i = nrows + 1 '  place errors (sum of errors) in row after last row of data
        jErrDif = 8
        ' Row nrows+1 collects the totals and row nrows+2 the averages, so the totals must start
        ' at zero before the loop adds to them.
        a(i, jerr) = 0
        a(i, jesq) = 0
        a(i, jabs) = 0
        a(i, jMape) = 0
        a(i, jErrDif) = 0

        '+++++ store fore' data in column B for forecast
        ReDim foreCtrl(nrows, 9)
        For ii = 1 To row_start_errorcomp - 1
            foreCtrl(ii, 1) = a(ii, jdata)
            foreCtrl(ii, 2) = -9876
        Next ii

        If row_start_errorcomp = 0 Then row_start_errorcomp = 1

        For ii = row_start_errorcomp To nrows
            '--------------
            If submodel < 7 Or submodel > 9 Then
                a(ii, jerr) = a(ii, jdata) - a(ii, jfore)
            Else
                a(ii, jerr) = a(ii, jdata) - a(ii, jErrDifCol)
            End If
            a(i, jerr) = a(i, jerr) + a(ii, jerr)
            a(ii, jabs) = abs(a(ii, jerr)) 'note absolute value
            a(i, jabs) = a(i, jabs) + a(ii, jabs)
            a(ii, jesq) = (a(ii, jerr)) ^ 2
            a(i, jesq) = a(i, jesq) + a(ii, jesq)


            ' A zero actual adds 0 to the percentage total but still counts in the divisor m.
            If a(ii, jdata) <> 0 Then
                a(ii, jMape) = abs((a(ii, jdata) - a(ii, jfore)) / a(ii, jdata))
                a(i, jMape) = a(i, jMape) + a(ii, jMape)
            Else : a(ii, jMape) = 0
            End If
            '===============================
            foreCtrl(ii, 1) = a(ii, jdata)
            foreCtrl(ii, 2) = a(ii, jfore)
            foreCtrl(ii, 3) = a(ii, jerr)
            ' Rows before the start row leave columns 4 and 6 at their ReDim zero, so the running
            ' sums start from 0.
            foreCtrl(ii, 4) = foreCtrl(ii - 1, 4) + a(ii, jerr)
            foreCtrl(ii, 5) = a(ii, jabs)
            foreCtrl(ii, 6) = foreCtrl(ii - 1, 6) + a(ii, jabs)

            ' Running MAD divides the cumulative absolute error by the number of periods counted
            ' so far.
            If ii + 1 - row_start_errorcomp > 0 Then foreCtrl(ii, 7) = foreCtrl(ii, 6) / (ii + 1 - row_start_errorcomp)
            ' Tracking signal equals cumulative error divided by running MAD. It stays 0 while MAD
            ' is 0.
            If foreCtrl(ii, 7) > 0 Then
                foreCtrl(ii, 8) = foreCtrl(ii, 4) / foreCtrl(ii, 7)
            End If
            '===============================

        Next ii

        '-------------------------------------------------------------------
        ' -------------------------------------------------------------------
        '=================================================================='
        ' first compute if details by the alternate method are needed
        i = nrows + 2
        nErr = nrows - row_start_errorcomp + 1 'number of error values summed
        ' Degrees of freedom: with nErr=10 a trend fit gives 8, and a seasonal fit with value1=4
        ' gives 4.
        denom = nErr - 2 ' account for loss of two degrees of freedom when fitting
        'linear trend using the two parameters we just estimated from the data.
        If booknumber = 5 Then denom = nErr - 1
        If method = 7 Or method = 8 Then denom = nErr - 2 - value1
        If Eldavex And submodel = 1 And (method <= 4 Or method >= 9) Then
            denom = nErr - 1
        End If


        stderr = 0
        ' stderr stays 0 when there are too few points for the degrees of freedom.
        If denom > 0 Then
            stderr = sqr(a(i - 1, jesq) / denom)
        End If

        se_denom = denom

        ' m is ByRef, so the caller receives the number of errors summed.
        m = nrows - row_start_errorcomp + 1 'number of error values summed
        mae = 0
        ' compute MAE etc
        If m > 0 Then
            mae = 1
            a(i, jerr) = a(i - 1, jerr) / m
            a(i, jabs) = a(i - 1, jabs) / m
            a(i, jesq) = a(i - 1, jesq) / m
            a(i, jMape) = a(i - 1, jMape) / m
            a(i, jErrDif) = a(i - 1, jErrDif) / m
        End If
        '====================================================================
        ' compute alternate MSE and st err reg et al if needed
        If Eldavex Then
            ' This must run after the means are stored in row nrows+2, because it squares each
            ' error's deviation from the mean error. It overwrites the jErrDif column.
            a(i - 1, jErrDif) = 0

            For ii = row_start_errorcomp To nrows
                ' change differences to squared differences
                a(ii, jErrDif) = (a(ii, jerr) - a(i, jerr)) ^ 2
                ' compute nice sum
                a(i - 1, jErrDif) = a(i - 1, jErrDif) + a(ii, jErrDif)
            Next ii
            If denom > 0 Then stderr = sqr(a(i - 1, jErrDif) / denom)
        End If

    End Sub





    ' ============================================================
    '                       foreExpoSmooth
    '=============================================================
    Public Sub foreExpoSmooth(ByVal st As Integer, ByVal alpha As Single)
        '  st is first row for which exp smoothing function is computed
        ' used by exp sm, exp sm holt, seasonal exp sm (CV)
        ' this program uses index st = 2.
        'alpha is exp smoothing factor (constant)
        Dim temp As Object

        ' The module-level totals are reset on every call.
        tot_ABSerror = 0 : tot_Error = 0 : tot_errorSq = 0
        '================================================================================
        Do While st <= nrows + 1
            ' for each period, 1 - alpha = weight applied to forecast..
            temp = 0
            ' The error of period st-1 updates the forecast for st. Running to nrows+1 leaves the
            ' next-period forecast in row nrows+1.
            Dim myError As Object = a(st - 1, jdata) - a(st - 1, jfore) 'this is the error term

            If st > row_start_errorcomp Then 'accumulate the error terms to get a variance / bias etc.
                tot_Error = tot_Error + myError
                tot_ABSerror = tot_ABSerror + abs(myError)
                tot_errorSq = tot_errorSq + myError * myError
            End If

            ' For example, a forecast of 100, an actual of 110 and alpha=0.2 give 102.
            temp = a(st - 1, jfore) + alpha * myError
            '====================================
            a(st, jfore) = temp
            'add forecast to array --------------------
            st = st + 1
        Loop
    End Sub
    Function foreFishF(ByVal f As Single, ByVal n1 As Integer, ByVal n2 As Integer) As Object
        '=============================================
        'Uses foreStatCom() to compute area in Fisher's F dist.
        ' lower tail of F
        Dim c, c1, e, pi, p2, ret, sin1, sum_ As Object
        Dim s2t, term1, term2, arctn As Object
        pi = 3.14159
        p2 = pi / 2

        ret = n2 / (n1 * f + n2)
        ' The series form is chosen by the parity of the degrees of freedom. The case where both
        ' are odd uses the arctangent form.
        If n1 Mod 2 = 0 Then
            s2t = foreStatCom(1 - ret, n2, n1 + n2 - 4, n2 - 2)
            sum_ = s2t * ret ^ (n2 / 2)
        ElseIf n2 Mod 2 = 0 Then
            s2t = foreStatCom(ret, n1, n1 + n2 - 4, n1 - 2)
            sum_ = 1 - s2t * (1 - ret) ^ (n1 / 2)
        Else

            arctn = Math.Atan(sqr(n1 * f / n2))
            c = arctn / p2
            sin1 = Math.Sin(arctn)
            c1 = Math.Cos(arctn)
            If n2 > 1 Then
                c = c + sin1 * c1 * foreStatCom(c1 * c1, 2, n2 - 3, -1) / p2
            End If
            If n1 = 1 Then
                sum_ = 1 - c
            Else
                term2 = 4 * foreStatCom(sin1 * sin1, n2 + 1, n1 + n2 - 4, n2 - 2)
                term1 = term2 * sin1 * c1 ^ n2
                term2 = term1 / pi
                If n2 = 1 Then
                    sum_ = 1 - c + term2 / 2
                Else
                    For e = 2 To (n2 - 1) / 2#
                        term2 = term2 * e / (e - 1 / 2)
                    Next e
                    sum_ = 1 - c + term2
                End If
            End If
            'end of n2 mod 2 branch
        End If
        foreFishF = sum_
    End Function
    ''' <summary>
    ''' Returns 1 plus the sum of terms that are each multiplied by q*i/(i-b), with i stepping by 2
    ''' up to j. It returns 1 when i&gt;j. For example, q=0.5, i=2, j=4, b=0 gives 1.75.
    ''' </summary>
    Function foreStatCom(ByVal q As Object, ByVal i As Object, ByVal j As Object, ByVal b As Object) As Object
        Dim ret, s2 As Object
        s2 = 1
        ret = s2
        Do While i <= j
            s2 = s2 * q * i / (i - b)
            ret = ret + s2
            i = i + 2
        Loop
        foreStatCom = ret
    End Function

End Module
