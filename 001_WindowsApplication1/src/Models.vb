''' <summary>
''' Computes queue measures for a finite population of customers. finite_queue_Lq and
''' finite_queue_PO build the same state weights from lambda, mu, population N and s servers; the
''' first returns Lq and the second P0. queue_model9 writes those two values as numbers and writes
''' the other measures as Excel formulas built on them. queue_model8 uses the same layout.
''' </summary>
Module Models


    Public Function finite_queue_Lq(ByVal xlam, ByVal xmu, ByVal pop, ByVal numserve) As Single
        Dim Fact(99) As Object
        Dim data(pop), r(pop) As Object
        Dim sumdata, Lq, rho, PO, ndata As Object
        Dim lameff, r0, sumfact, util As Object
        Dim J, n As Integer
        module_name = "Waiting Lines"
        J = pop

        ' Below s servers, state n gets the weight J!/((J-n)! n!) rho^n, and from s on it gets
        ' J!/((J-n)! s! s^(n-s)) rho^n. One over their sum is P0. Example: J = 2, s = 1, rho = 0.5
        ' gives weights 1, 1 and 0.5, sum 2.5, so P0 = 0.4, P1 = 0.4 and P2 = 0.2.
        rho = xlam / xmu
        sumdata = 0
        For n = 0 To numserve - 1
            ' When the product is not positive, the coefficient is not recomputed. factorial works
            ' in Integer, so the population has to stay at 12 or below for these terms to
            ' evaluate.
            If xlApp.Fact(J - n) * factorial(n) > 0 Then PO = factorial(J) / _
                (factorial(J - n) * factorial(n))
            PO = PO * rho ^ n
            data(n) = PO
            sumdata = sumdata + PO
        Next n
        For n = numserve To J
            If factorial(J - n) * factorial(numserve) * numserve ^ (n - numserve) > 0 _
             Then PO = factorial(J) / (factorial(J - n) * factorial(numserve) * _
             numserve ^ (n - numserve))
            PO = PO * rho ^ n
            data(n) = PO
            sumdata = sumdata + PO
        Next n
        r0 = 1 / (sumdata)
        lameff = r0 * xlam * J
        r(0) = r0
        ndata = J * r0
        For n = 1 To J

            r(n) = r0 * data(n)
            lameff = lameff + r(n) * xlam * (J - n)
            Fact(n) = r(n) * (J - n)
            ndata = ndata + Fact(n)
        Next n

        sumdata = 0
        sumfact = 0
        For n = numserve To J
            ' Only customers beyond the s in service count, each state weighted by its
            ' probability. In the example above only n = 2 adds, so Lq = 1 * 0.2 = 0.2.
            sumdata = sumdata + (n - numserve) * r(n)
            sumfact = sumfact + Fact(n)
        Next n

        Lq = sumdata

        finite_queue_Lq = CSng(Lq)
        util = sumfact / ndata

    End Function

    Public Function finite_queue_PO(ByVal xlam, ByVal xmu, ByVal pop, ByVal numserve) As Single
        Dim data(pop)
        Dim sumdata, PO, Lq, r0 As Object
        Dim J, n As Integer
        module_name = "Waiting Lines   "
        J = pop
        ' Here Lq holds lambda/mu. The weights and their sum match finite_queue_Lq, and the result
        ' is their reciprocal, P0.
        Lq = xlam / xmu
        sumdata = 0
        For n = 0 To numserve - 1
            If factorial(J - n) * factorial(n) > 0 Then PO = factorial(J) /
                (factorial(J - n) * factorial(n))
            PO = PO * Lq ^ n
            data(n) = PO
            sumdata = sumdata + PO
        Next n
        For n = numserve To J
            If factorial(J - n) * factorial(numserve) * numserve ^
             (n - numserve) > 0 Then PO = factorial(J) / (factorial(J - n) *
             factorial(numserve) * numserve ^ (n - numserve))
            PO = PO * Lq ^ n
            data(n) = PO
            sumdata = sumdata + PO
        Next n
        r0 = 1 / (sumdata)
        finite_queue_PO = CSng(r0)
    End Function
    Public Sub queue_model8()
        queue_model9()

    End Sub


    Public Sub set_sd()

    End Sub

    ''' <summary>
    ''' Finite population, s servers (model 8 is the one-server case). Data: arrival rate per
    ''' customer in B6, service rate B7, servers B8, population B9, then the server and waiting
    ''' costs. Lq and P0 are computed here; the rest follow from them, with the effective arrival
    ''' rate lambda * (N - L) and L = Lq + lambda_eff / mu, so L = (mu Lq + N lambda) / (mu + lambda).
    ''' </summary>
    Public Sub queue_model9()
        Dim cost As String
        module_name = "Waiting Lines"
        ' Model 8 runs this same routine, and submodel only changes the heading.
        sheet_heading(If(submodel = 8, "M/M/1 with a Finite Population", "M/M/s with a Finite Population"))
        data_rows(2, nrows, 1)
        bold_label(4, 4, 2, "", 0)
        xlSheet.Cells(6, 4) = "Average server utilization"
        xlSheet.Cells(6, 5) = "=E12/(B8*B7)"
        xlSheet.Cells(7, 4) = "Average number in the queue(Lq)"
        ' a(2,1) is the arrival rate, a(3,1) the service rate, a(5,1) the population passed as pop
        ' and a(4,1) the servers, matching B6 to B9. E7 and E11 are stored as numbers, so they do
        ' not follow later edits of B6 to B9, while the formulas around them do.
        xlSheet.Cells(7, 5) = finite_queue_Lq(a(2, 1), a(3, 1), a(5, 1), a(4, 1))
        xlSheet.Cells(8, 4) = "Average number in the system(Ls)"
        ' With the example's lambda 0.5, mu 1 and N 2, (1*0.2 + 2*0.5)/(1 + 0.5) = 0.8, which
        ' equals 1*P1 + 2*P2.
        xlSheet.Cells(8, 5) = "=(B7*E7+B9*B6)/(B7+B6)"
        xlSheet.Cells(9, 4) = "Average time in the queue(Wq)"
        xlSheet.Cells(9, 5) = "=E7/E12"
        xlSheet.Cells(10, 4) = "Average time in the system(Ws)"
        xlSheet.Cells(10, 5) = "=E8/E12"
        xlSheet.Cells(11, 4) = "Probability (% of time) system is empty (P0)"
        xlSheet.Cells(11, 5) = finite_queue_PO(a(2, 1), a(3, 1), a(5, 1), a(4, 1))
        xlSheet.Cells(12, 4) = "Effective arrival rate"
        xlSheet.Cells(12, 5) = "=B6*(B9-E8)"
        ' The server and waiting costs are the last two data rows.
        If minmaxtog = 2 Then
            cost = "=B8*" & cell_name(nrows + 3, 2) & "+"
            xlSheet.Cells(13, 4) = "Cost (Labor + # WAITING*wait cost)"
            xlSheet.Cells(13, 5) = cost & "E7*" & cell_name(nrows + 4, 2)
            xlSheet.Cells(14, 4) = "Cost (Labor + # IN SYSTEM*wait cost)"
            xlSheet.Cells(14, 5) = cost & "E8*" & cell_name(nrows + 4, 2)
            format_dollar(13, 5, 14, 5)
        End If
    End Sub
End Module
