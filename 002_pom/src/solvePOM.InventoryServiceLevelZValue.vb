Partial Module solvePOM
    Private Function INVnormaldist(ByVal serviceLevel) As Single
        Dim NORM, NORMl, a, Ntemp, Ncum, Nt, Nt4, ki, i
        Dim k%
        ' Levels below 50 use symmetry, so 30 returns the negated result for 70.
        If serviceLevel < 50 Then
            INVnormaldist = -INVnormaldist(100 - serviceLevel)
            Exit Function
        End If
        ki = 0
        NORMl = (4 - 0) / 400
        ' Trapezoid rule over z from 0 to 4 in 0.01 steps, where ki is the density at i and NORM
        ' the previous one.
        For i = 0 To 4 Step NORMl
            NORM = ki
            ki = Math.Exp(-(i ^ 2) / 2)
            k = 100 * i
            a = (NORMl * (ki + NORM)) / 2
            Ntemp = Ntemp + a
            Ncum = ((Ntemp / sqr(2 * 3.141593!)) * 1) - 0.002
            Nt4 = Nt
            ' Cumulative probability rounded to four decimals, while Nt4 holds the previous step's
            ' value.
            Nt = Int((0.5 + Ncum) * 10000 + 0.5)
            Nt = Nt / 10000

            ' At the first crossing, pick whichever neighbouring z is closer to the target.
            If Nt > serviceLevel / 100 Then
                If abs(Nt - serviceLevel / 100) < abs(Nt4 - serviceLevel / 100) Then
                    INVnormaldist = k / 100
                    Exit Function
                Else
                    INVnormaldist = (k - 1) / 100
                    Exit Function
                End If
            End If
        Next
        ' Reached only if the target is never exceeded.
        INVnormaldist = k / 100
    End Function

End Module
