' Builds forecasts in the shared grid dc.a, one period per row from 1 to dc.nrows, with columns
' chosen by module-level indices. ForeRegression fits a line of data against time, and
' foreCorrelation computes Pearson's r of those columns into corr. foreBeginMAcomputations sets
' its own column indices and fills jfore with moving averages.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports const_pom
Imports System.Math
Imports dc = pom.DrawDeclIOV5

Partial Module solvePOM

    Sub ForeRegression()
        ' выполняет обычную парную линейную регрессию
        Dim k As Integer = 1
        Dim x As Single
        Dim y As Single
        Dim i, j As Integer
        Dim ysum As Single

        ' Per-row products feed the sums below: jxsq gets time squared and jxy gets time times
        ' data.
        For i = k To dc.nrows
            dc.a(i, jxsq) = dc.a(i, jTime) * dc.a(i, jTime)
            dc.a(i, jxy) = dc.a(i, jTime) * dc.a(i, jdata)
        Next

        ' Row nrows+1 holds column sums and row nrows+2 their means, so dc.a needs two spare rows
        ' past the data.
        i = dc.nrows + 1
        j = dc.nrows + 2
        dc.a(i, jTime) = 0
        dc.a(i, jdata) = 0
        dc.a(i, jxsq) = 0
        dc.a(i, jxy) = 0
        For k = 1 To dc.nrows
            dc.a(i, jTime) = dc.a(i, jTime) + dc.a(k, jTime)
            dc.a(i, jdata) = dc.a(i, jdata) + dc.a(k, jdata)
            dc.a(i, jxsq) = dc.a(i, jxsq) + dc.a(k, jxsq)
            dc.a(i, jxy) = dc.a(i, jxy) + dc.a(k, jxy)
        Next

        dc.a(j, jTime) = dc.a(i, jTime) / dc.nrows 'среднее значение времени
        dc.a(j, jdata) = dc.a(i, jdata) / dc.nrows
        dc.a(j, jxsq) = dc.a(i, jxsq) / dc.nrows
        dc.a(j, jxy) = dc.a(i, jxy) / dc.nrows

        ' The slope is (Σxy − n·x̄·ȳ)/(Σx² − n·x̄²); if all times are equal, x is 0 and the slope
        ' stays 0. For example, times 1,2,3 with data 2,4,6 give y=4, x=2, slope 2 and intercept
        ' 0.
        y = dc.a(i, jxy) - dc.nrows * dc.a(j, jTime) * dc.a(j, jdata)
        x = dc.a(i, jxsq) - dc.nrows * dc.a(j, jTime) * dc.a(j, jTime)
        bbf = 0
        If x <> 0 Then bbf = y / x
        aa = dc.a(j, jdata) - bbf * dc.a(j, jTime)
        'находим теоретические значения
        ysum = 0
        ' The next-period forecast goes into the sums row using last time plus one, which gives 8
        ' in the example above.
        For k = 1 To dc.nrows
            dc.a(k, jfore) = aa + bbf * dc.a(k, jTime)
        Next k
        'экстраполяция
        dc.a(i, jfore) = aa + bbf * (dc.a(dc.nrows, jTime) + 1)

    End Sub


    Sub foreCorrelation()
        ' выполняет вычисление линейного коэффициента корреляции "r"
        Dim i1 As Integer
        Dim n As Integer
        Dim k As Integer

        Dim b, kor, a, w As Single
        Dim sum3, sum4, suma, sumb, sumc As Single

        sum3 = 0 : sum4 = 0
        suma = 0 : sumb = 0 : sumc = 0

        For k = 1 To dc.nrows
            sum3 = sum3 + dc.a(k, jdata) * dc.a(k, jdata)
            sum4 = sum4 + dc.a(k, jdata) * dc.a(k, jTime)
            suma = suma + dc.a(k, jTime)
            sumb = sumb + dc.a(k, jdata)
            sumc = sumc + dc.a(k, jTime) * dc.a(k, jTime)
        Next k

        i1 = dc.nrows + 1
        n = dc.nrows
        b = dc.nrows * sum4 - suma * sumb
        a = n * sumc - suma ^ 2
        w = n * sum3 - sumb ^ 2
        ' When w is not positive, kor keeps its default 0, so corr ends as 0 and no division
        ' happens.
        If w <= 0 Then
            i1 = 0
        Else
            kor = sqr(a * w)
        End If

        corr = 0
        If kor > 0 Then corr = b / kor
    End Sub

    Sub foreBeginMAcomputations(ByRef m As Integer, ByVal n As Integer)
        ' выполняет подготовку к вычислению МА-прогнозов
        Dim i As Integer
        Dim a2 As Single
        Dim k1 As Integer
        Dim k As Integer
        Dim a1 As Single

        jdata = 1 ' фактические значения
        jfore = 3 ' прямой прогноз - основа для расчетов
        jerr = 4 ' ошибка прогноза
        jabs = 5 ' абсолютная ошибка прогноза
        jesq = 6 ' квадратная ошибка прогноза

        ' Error rows start after the first full window of n values, or later if Eldavex sets a
        ' larger krmErrorStart.
        row_start_errorcomp = n + 1
        If Eldavex And Val(krmErrorStart) > row_start_errorcomp Then row_start_errorcomp = krmErrorStart

        k1 = -1
        dc.a(i, jerr) = 0
        dc.a(i, jabs) = 0
        dc.a(i, jesq) = 0
        ' For weighted averages, a2 totals the n weights in column 0 to normalise them.
        If method = 2 Then
            a2 = 0
            For i = 1 To n
                a2 = a2 + dc.a(i, 0)
            Next i

        End If

        i = n + 1
        ' Forecasts fill rows n+1 to nrows+1, one period past the data, and m grows once per row;
        ' n=3 and nrows=5 fill rows 4, 5 and 6.
        Do While i <= dc.nrows + 1
            a1 = 0
            m = m + 1
            'Сам прогноз
            For k = 1 To n
                '...одинарный пересчет
                If method = 1 Then
                    a1 = a1 + dc.a(i - k, jdata) / n
                End If
                If method = 2 Then
                    ' Weight k applies to the value k rows back, so dc.a(1,0) weights the most
                    ' recent value.
                    a1 = a1 + dc.a(i - k, jdata) * dc.a(k, 0) / a2
                End If
            Next k
            dc.a(i, jfore) = a1
            i = i + 1
        Loop
    End Sub

End Module
