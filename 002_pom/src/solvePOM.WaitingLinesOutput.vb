' Computes steady-state results for one of nine waiting-line models chosen by the submodel number,
' stores them in column 4 of the shared table DrawDeclIOV5.a and then fills the results grid.
' Inputs come from column 1 of that table: arrival rate, service rate and server count in rows 2
' to 4, a model-specific value in row 5, and the cost rows. Each model branch leaves the queue
' length Wsum, the effective arrival rate and the state probabilities in ABPOMQM5. Control then
' jumps to sas3, which derives the other measures and costs, and with nextStep 1 goes on to sass,
' which labels and populates the grid. Models 5, 8 and 9 first scan a range of server counts to
' fill per-server cost tables, then recompute for the entered count. The sas4/sas41 path repeats
' model calculations with nextStep 2 to search for the cheapest server count.
Option Strict Off
Option Explicit On
Partial Module solvePOM
    Public Sub slvWaitOut()
        Dim Wsum, qcostMin As Single
        Dim nn, nextStep, maxNumServers, a31, nrows1, s1, NumCust As Integer
        Dim SingleW As Single
        Dim difName As String
        Dim L, W, W1 As Single
        Dim BestNumberServers As Integer
        Dim tmp2 As Single
        Dim cnt As Integer
        ' Only entries 0 to 40 are filled (nupper + 10 with nupper at 30). Higher entries stay 0,
        ' and the finite-population branches test for that zero before dividing.
        Dim factorial(99) As Double
        Dim ii As Integer
        Dim ysNew As String
        Dim s0, lineCount, t0, x, Ca, i1, inputServers As Integer
        Dim conNum As String
        Dim s As Integer
        Dim cc, ProbBlockingSysFull As Single
        Dim myresultsgrid As DataGridView
        Dim nc3 As Single
        Dim lsIn1 As String
        Dim tuA, PerkinsMax, c, sum, sumC, sumD As Single
        Dim sysName, timeStr As String
        Dim arrWeight() As Single
        Dim delta, deltaWait, B, D, inpf As Single
        ' Holds the unnormalized weight of each state n in the finite-population models, so the
        ' weights can be scaled by P0 once their sum is known.
        Dim pTerms(99)
        Dim priority As String
        Dim k1, k2, k As Integer

        ReDim ABPOMQM5.probq(99), ABPOMQM5.cumprobq(99)
        cnt = 0
        ReDim arrWeight(99)
        x = 10 : i1 = 9
        cnt = 0
        ' This is the default highest state n for which probabilities are built. Models 6 to 9
        ' replace it with the capacity or the population.
        ABPOMQM5.nupper = 30
        factorial(0) = 1
        For i1 = 1 To ABPOMQM5.nupper + 10
            factorial(i1) = factorial(i1 - 1) * i1
        Next i1
        ' A submodel of 0 is run as model 9.
        Ca = DrawDeclIOV5.submodel
        If Ca = 0 Then Ca = 9
        ' B is the arrival rate, D the service rate per server and s the server count, read from
        ' input rows 2 to 4.
        B = DrawDeclIOV5.a(2, 1)
        D = DrawDeclIOV5.a(3, 1)
        s = DrawDeclIOV5.a(4, 1)
        If s = 0 Then
            If (nn > 9) And (Ca = a31) Then GoTo sas4
        End If
        ' Utilization rho = lambda / (s * mu). For example, B = 5, D = 2 and s = 3 give 0.833.
        PerkinsMax = (B / (D * s))
        Select Case Ca
            ' Single server with exponential service: Lq = lambda^2 / (mu(mu - lambda)) and Pn =
            ' (1 - rho) rho^n. For example, B = 2 and D = 3 give Lq = 4/3, P0 = 1/3 and P1 = 2/9.
            Case 1
                ABPOMQM5.efflam = B
                Wsum = B * B / (D * (D - B))
                ABPOMQM5.probq(0) = 1 - PerkinsMax
                For i1 = 1 To ABPOMQM5.nupper
                    ABPOMQM5.probq(i1) = ABPOMQM5.probq(i1 - 1) * PerkinsMax
                Next i1
            ' Constant service time: Lq is half the single-server value. No state probabilities
            ' are set, which is why model 2 is skipped by the truncation step and shows a blank P0
            ' row.
            Case 2
                ABPOMQM5.efflam = B
                Wsum = (B * B / (2 * D * (D - B)))
            ' Row 5 holds c, which enters as lambda^2 * c^2 in the general-service
            ' (Pollaczek-Khintchine) form for Lq. Only P0 = 1 - rho is set.
            Case 3
                s0 = 6
                ABPOMQM5.efflam = B
                c = DrawDeclIOV5.a(5, 1)
                Wsum = (B * B * c * c + PerkinsMax * PerkinsMax) / (2 * (1 - PerkinsMax))
                ABPOMQM5.probq(0) = 1 - PerkinsMax
            ' Row 5 is read as an integer k, and Lq = lambda^2 (1 + k) / (2k mu(mu - lambda)).
            ' With k = 1 this reduces to the model 1 formula.
            Case 4
                s0 = 6
                ABPOMQM5.efflam = B
                t0 = CInt(DrawDeclIOV5.a(5, 1))
                Wsum = (B * B * (1 + t0)) / (2 * t0 * D * (D - B))
                ABPOMQM5.probq(0) = 1 - PerkinsMax
            ' Multi-server model. The loop fills qcost1 to qcost3 and qOutput for a run of server
            ' counts. The code after the loop redoes the calculation for the entered count, so the
            ' shared results reflect the user's choice.
            Case 5
                inputServers = s
                ReDim ABPOMQM5.qcost1(30), ABPOMQM5.qcost2(30), ABPOMQM5.qcost3(30)
                ' Together with the next line this always gives the smallest integer strictly
                ' above B/D, so that rho < 1. For example, B/D = 2.5 gives 3, and B/D = 2 also
                ' gives 3.
                s = Int(B / D)
                If s <= B / D Then s += 1
                ABPOMQM5.qnumstart = s
                Do
                    PerkinsMax = (B / (D * s))
                    ABPOMQM5.efflam = B
                    Wsum = 0
                    tuA = B / D
                    sum = 0
                    ' These are the a^n/n! terms for n below s. The sum stops early once a term
                    ' falls under 1e-25.
                    For i1 = 0 To s - 1
                        SingleW = tuA ^ i1 / factorial(i1)
                        If SingleW < 1.0E-25 Then Exit For
                        sum += SingleW
                    Next i1
                    ReDim ABPOMQM5.probq(99)
                    ' This adds the closed-form tail a^s / (s!(1 - rho)). P0 is the reciprocal of
                    ' the total, which requires rho < 1.
                    sum = sum + tuA ^ s / (factorial(s) * (1 - PerkinsMax))
                    cc = 1 / sum
                    ABPOMQM5.probq(0) = cc
                    ' Lq = P0 * a^s * rho / (s!(1 - rho)^2).
                    Wsum = ((cc * tuA ^ s * PerkinsMax) / (factorial(s) * (1 - PerkinsMax) ^ 2))
                    ' Pn = P0 a^n/n! up to s servers busy. Beyond s, each extra customer
                    ' multiplies by a/s instead of a/n.
                    For i1 = 1 To s
                        ABPOMQM5.probq(i1) = cc * tuA ^ i1 / factorial(i1)
                        If ABPOMQM5.probq(i1) < 1.0E-25 Then GoTo sas3
                    Next i1
                    For i1 = s + 1 To ABPOMQM5.nupper
                        ABPOMQM5.probq(i1) = cc * tuA ^ i1 / (factorial(s) * s ^ (i1 - s))
                    Next i1
                    L = Wsum + ABPOMQM5.efflam / D
                    W1 = Wsum / ABPOMQM5.efflam
                    s0 = 5
                    ' Each cost is labor at s times row 5 plus waiting cost at row 6 times Lq
                    ' (qcost1) or times L (qcost2). qcost3 also multiplies labor by a(1, 4).
                    ABPOMQM5.qcost1(s) = s * DrawDeclIOV5.a(s0, 1) + Wsum * DrawDeclIOV5.a(s0 + 1, 1)
                    ABPOMQM5.qcost2(s) = s * DrawDeclIOV5.a(s0, 1) + L * DrawDeclIOV5.a(s0 + 1, 1)
                    ABPOMQM5.qcost3(s) = s * DrawDeclIOV5.a(s0, 1) * DrawDeclIOV5.a(1, 4) + L * DrawDeclIOV5.a(s0 + 1, 1)
                    ' The qOutput rows per server count hold rho, Lq, L, Wq and W, where W = Wq +
                    ' 1/mu.
                    ABPOMQM5.qOutput(1, s) = PerkinsMax
                    ABPOMQM5.qOutput(2, s) = Wsum
                    ABPOMQM5.qOutput(3, s) = L
                    ABPOMQM5.qOutput(4, s) = W1
                    ABPOMQM5.qOutput(5, s) = W1 + 1 / D
                    ' The loop continues while s is within the first four counts tried, or while
                    ' qcost1 still falls, and s is below nupper. For example, starting at 3,
                    ' counts 3 to 7 are always computed, and the loop stops at the first later
                    ' count whose cost does not drop.
                    If Not ((s <= ABPOMQM5.qnumstart + 3 Or ABPOMQM5.qcost1(s) < ABPOMQM5.qcost1(s - 1)) And s < ABPOMQM5.nupper) Then Exit Do
                    s += 1
                Loop
                ' Both fields receive the last server count computed in the scan.
                ABPOMQM5.qnumend = s
                ABPOMQM5.qNumServe = s
                ' The entered server count is restored, and the single-count calculation is rerun
                ' on it.
                s = inputServers
                PerkinsMax = (B / (D * s))
                ABPOMQM5.efflam = B
                Wsum = 0
                tuA = B / D
                sum = 0
                For i1 = 0 To s - 1
                    SingleW = tuA ^ i1 / factorial(i1)
                    If SingleW < 1.0E-25 Then Exit For
                    sum += SingleW
                Next i1
                ReDim ABPOMQM5.probq(99)
                sum = sum + tuA ^ s / (factorial(s) * (1 - PerkinsMax))
                cc = 1 / sum
                ABPOMQM5.probq(0) = cc
                Wsum = ((cc * tuA ^ s * PerkinsMax) / (factorial(s) * (1 - PerkinsMax) ^ 2))
                For i1 = 1 To s
                    ABPOMQM5.probq(i1) = cc * tuA ^ i1 / factorial(i1)
                    If ABPOMQM5.probq(i1) < 1.0E-25 Then GoTo sas3
                Next i1
                For i1 = s + 1 To ABPOMQM5.nupper
                    ABPOMQM5.probq(i1) = cc * tuA ^ i1 / (factorial(s) * s ^ (i1 - s))
                Next i1
            ' Finite system capacity: row 5 holds t0, the maximum number in the system. The two
            ' messages are only recorded, and the calculation still runs.
            Case 6, 7
                s0 = 6
                t0 = CInt(DrawDeclIOV5.a(5, 1))
                If t0 = 0 Then
                    ABPOMQM5.emes1 = "Maximum system size must be greater than 0"
                End If
                If s > t0 Then ABPOMQM5.emes1 = "We require that # servers <= system size"
                ' sumC adds a^n/n! for n = 1 to s, and sumD adds rho^(n - s) for n = s+1 to t0. P0
                ' = 1 / (1 + sumC + a^s sumD / s!).
                tuA = B / D : sumC = 0 : sumD = 0
                For i1 = 1 To s
                    sumC = sumC + tuA ^ i1 / factorial(i1)
                Next i1
                For i1 = s + 1 To t0
                    sumD = sumD + PerkinsMax ^ (i1 - s)
                Next i1
                sum = 1 + sumC + tuA ^ s * sumD / factorial(s)
                cc = 1 / sum
                ABPOMQM5.probq(0) = cc
                ' Pn is built recursively from P0, multiplying by a/n while n <= s and by a/s
                ' beyond. Entries past t0 are then cleared.
                For i1 = 1 To s
                    ABPOMQM5.probq(i1) = ABPOMQM5.probq(i1 - 1) * tuA / i1
                Next i1
                For i1 = s + 1 To t0
                    ABPOMQM5.probq(i1) = ABPOMQM5.probq(i1 - 1) * tuA / s
                Next i1
                For i1 = t0 + 1 To 99 : ABPOMQM5.probq(i1) = 0 : Next i1
                ' The closed form divides by (1 - rho)^2, so a utilization of exactly 1 is handled
                ' by summing (n - s)Pn directly.
                If PerkinsMax <> 1 Then
                    Wsum = (cc * tuA ^ s * PerkinsMax * (1 - PerkinsMax ^ (t0 - s) - (t0 - s) * PerkinsMax ^ (t0 - s) * (1 - PerkinsMax)))
                    Wsum = Wsum / (factorial(s) * (1 - PerkinsMax) ^ 2)
                Else
                    Wsum = 0
                    For i1 = s + 1 To t0
                        Wsum = Wsum + (i1 - s) * ABPOMQM5.probq(i1)
                    Next i1
                End If
                ' The probability of a full system is computed in closed form. Arrivals that find
                ' it full are lost, so the effective rate is lambda(1 - P_t0). probblock takes the
                ' same state from the array.
                ProbBlockingSysFull = (cc * tuA ^ t0 / (factorial(s) * s ^ (t0 - s)))
                ABPOMQM5.efflam = B * (1 - ProbBlockingSysFull)
                ABPOMQM5.probblock = ABPOMQM5.probq(t0)
                ' Setting nupper to t0 makes later loops cover every feasible state.
                ABPOMQM5.nupper = t0
            ' Finite calling population of NumCust (row 5). The scan runs from one server, and the
            ' stopping test uses the population as its upper bound.
            Case 8, 9
                inputServers = s
                ReDim ABPOMQM5.qcost1(30), ABPOMQM5.qcost2(30), ABPOMQM5.qcost3(30)
                s = 1
                ABPOMQM5.qnumstart = s
                Do
                    PerkinsMax = (B / (D * s))
                    NumCust = DrawDeclIOV5.a(5, 1)
                    ABPOMQM5.nupper = NumCust
                    ' For this book number, rows 2 and 3 are read as mean times and inverted into
                    ' rates.
                    If DrawDeclIOV5.booknumber = 99 Then
                        B = 1 / DrawDeclIOV5.a(2, 1) 'lambda
                        D = 1 / DrawDeclIOV5.a(3, 1) 'mu
                    End If
                    s0 = 6
                    NumCust = DrawDeclIOV5.a(5, 1)
                    x = NumCust
                    tuA = B / D
                    sum = 0
                    ' The weights are C(x, n) a^n for n < s and x! / ((x-n)! s! s^(n-s)) a^n for n
                    ' >= s. Each division is skipped when the denominator product is zero. For
                    ' example, x = 2, s = 1 and a = 0.5 give weights 1, 1 and 0.5, so P0 = 0.4, P1
                    ' = 0.4 and P2 = 0.2.
                    For i1 = 0 To s - 1
                        If factorial(x - i1) * factorial(i1) > 0 Then SingleW = (factorial(x) / (factorial(x - i1) * factorial(i1)))
                        SingleW = SingleW * tuA ^ i1
                        pTerms(i1) = SingleW
                        sum += SingleW
                    Next i1
                    For i1 = s To x
                        If (factorial(x - i1) * factorial(s) * s ^ (i1 - s)) > 0 Then SingleW = (factorial(x) / (factorial(x - i1) * factorial(s) * s ^ (i1 - s)))
                        SingleW = SingleW * tuA ^ i1
                        pTerms(i1) = SingleW
                        sum += SingleW
                    Next i1
                    cc = 1 / sum
                    ' The effective arrival rate is lambda times the sum of Pn(x - n), starting
                    ' with the n = 0 term P0 * x. In the example above it is 1.2 lambda.
                    ABPOMQM5.efflam = cc * B * x
                    ABPOMQM5.probq(0) = cc
                    ' delta totals the arrival weights Pn(x - n), and arrWeight keeps each term
                    ' for the waiting-probability sum.
                    delta = x * cc
                    For i1 = 1 To x
                        ABPOMQM5.probq(i1) = cc * pTerms(i1)
                        ABPOMQM5.efflam = ABPOMQM5.efflam + ABPOMQM5.probq(i1) * B * (x - i1)
                        arrWeight(i1) = ABPOMQM5.probq(i1) * (x - i1)
                        delta += arrWeight(i1)
                    Next i1
                    ' Lq = sum of (n - s)Pn over n >= s. deltaWait adds the arrival weight of the
                    ' states where every server is busy.
                    sum = 0 : deltaWait = 0
                    For i1 = s To x
                        sum = sum + (i1 - s) * ABPOMQM5.probq(i1)
                        deltaWait += arrWeight(i1)
                    Next i1
                    Wsum = sum
                    For i1 = x + 1 To 99
                        ABPOMQM5.probq(i1) = 0
                    Next i1
                    ' This gives the share of arrivals that must wait. In the example, deltaWait =
                    ' 0.4 and delta = 1.2, so the result is 1/3.
                    ABPOMQM5.probwait = deltaWait / delta
                    L = Wsum + ABPOMQM5.efflam / D
                    W1 = Wsum / ABPOMQM5.efflam
                    s0 = 6
                    ABPOMQM5.qcost1(s) = s * DrawDeclIOV5.a(s0, 1) + Wsum * DrawDeclIOV5.a(s0 + 1, 1)
                    ABPOMQM5.qcost2(s) = s * DrawDeclIOV5.a(s0, 1) + L * DrawDeclIOV5.a(s0 + 1, 1)
                    ' Here labor is scaled by 1 - P0 rather than by a(1, 4).
                    ABPOMQM5.qcost3(s) = s * DrawDeclIOV5.a(s0, 1) * (1 - cc) + L * DrawDeclIOV5.a(s0 + 1, 1)
                    ABPOMQM5.qOutput(1, s) = PerkinsMax
                    ABPOMQM5.qOutput(2, s) = Wsum
                    ABPOMQM5.qOutput(3, s) = L
                    ABPOMQM5.qOutput(4, s) = W1
                    ABPOMQM5.qOutput(5, s) = W1 + 1 / D
                    If Not ((s <= ABPOMQM5.qnumstart + 3 Or ABPOMQM5.qcost1(s) < ABPOMQM5.qcost1(s - 1)) And s < ABPOMQM5.nupper) Then Exit Do
                    s += 1
                Loop
                ABPOMQM5.qnumend = s
                ABPOMQM5.qNumServe = s
                ' The entered server count is restored, and the finite-population calculation is
                ' rerun on it.
                s = inputServers
                PerkinsMax = (B / (D * s))
                If DrawDeclIOV5.booknumber = 992 Then
                    B = 1 / DrawDeclIOV5.a(2, 1) 'lambda
                    D = 1 / DrawDeclIOV5.a(3, 1) 'mu
                End If
                ReDim arrWeight(99)
                s0 = 6
                NumCust = DrawDeclIOV5.a(5, 1)
                x = NumCust
                tuA = B / D
                sum = 0
                For i1 = 0 To s - 1
                    If factorial(x - i1) * factorial(i1) > 0 Then SingleW = (factorial(x) / (factorial(x - i1) * factorial(i1)))
                    SingleW = SingleW * tuA ^ i1
                    pTerms(i1) = SingleW
                    sum += SingleW
                Next i1
                For i1 = s To x
                    If (factorial(x - i1) * factorial(s) * s ^ (i1 - s)) > 0 Then SingleW = (factorial(x) / (factorial(x - i1) * factorial(s) * s ^ (i1 - s)))
                    SingleW = SingleW * tuA ^ i1
                    pTerms(i1) = SingleW
                    sum += SingleW
                Next i1
                cc = 1 / sum
                ABPOMQM5.efflam = cc * B * x
                ABPOMQM5.probq(0) = cc
                delta = x * cc
                For i1 = 1 To x
                    ABPOMQM5.probq(i1) = cc * pTerms(i1)
                    ABPOMQM5.efflam = ABPOMQM5.efflam + ABPOMQM5.probq(i1) * B * (x - i1)
                    arrWeight(i1) = ABPOMQM5.probq(i1) * (x - i1)
                    delta += arrWeight(i1)
                Next i1
                sum = 0 : deltaWait = 0
                For i1 = s To x
                    sum = sum + (i1 - s) * ABPOMQM5.probq(i1)
                    deltaWait += arrWeight(i1)
                Next i1
                Wsum = sum
                For i1 = x + 1 To 99
                    ABPOMQM5.probq(i1) = 0
                Next i1
                ABPOMQM5.probwait = deltaWait / delta
                ABPOMQM5.nupper = NumCust
        End Select
        ' Models 6 to 9 keep the nupper set from their capacity or population.
        If Ca <> 2 And Ca <= 5 Then
            nc3 = ABPOMQM5.probq(0)
            For ii = 1 To ABPOMQM5.nupper
                nc3 = nc3 + ABPOMQM5.probq(ii)
                ' The probability table is cut at the first n whose Pn is under 0.0001 once more
                ' than half the mass is covered. Models 3 and 4 set only P0, so nothing is cut for
                ' them.
                If (ABPOMQM5.probq(ii) < 0.0001 And nc3 > 0.5) Then ABPOMQM5.nupper = ii : Exit For
            Next ii
        End If
        ' nextStep 1 tells sas3 to go on to the display section once the measures are derived.
        nextStep = 1
        GoTo sas3
' This section builds the row labels, sizes the grid and writes inputs on the left and results on
' the right.
sass:
        Dim lsOUT(4) As String
        difName = "Average "
        conNum = "number "
        timeStr = "time "
        ysNew = "in the "
        lsIn1 = "queue"
        If DrawDeclIOV5.Krajewski Then lsIn1 = "line"
        sysName = "system"
        priority = "s"
        ' The s subscript on L and W is dropped for these books.
        If DrawDeclIOV5.booknumber = 3 Then priority = ""
        If DrawDeclIOV5.Taylor Or DrawDeclIOV5.Krajewski Then priority = ""
        DrawDeclIOV5.ycname(2) = difName + "server utilization"
        DrawDeclIOV5.ycname(3) = difName + conNum + ysNew + lsIn1 + "(Lq)"
        DrawDeclIOV5.ycname(4) = difName + conNum + ysNew + sysName + "(L" + priority + ")"
        DrawDeclIOV5.ycname(5) = difName + timeStr + ysNew + lsIn1 + "(Wq)"
        DrawDeclIOV5.ycname(6) = difName + timeStr + ysNew + sysName + "(W" + priority + ")"
        DrawDeclIOV5.ycname(7) = "Cost (Labor + # WAITING*wait cost)"
        DrawDeclIOV5.ycname(8) = "Cost (Labor + # IN SYSTEM*wait cost)"
        DrawDeclIOV5.ycname(9) = "Effective arrival rate"
        DrawDeclIOV5.ycname(10) = "Probability arriving customer waits"
        ' Book 2 with submodel 9 uses its own labels and adds captions for the finite-source
        ' factors shown in rows 10 to 14.
        If (DrawDeclIOV5.booknumber = 2) And (DrawDeclIOV5.submodel = 9) Then
            DrawDeclIOV5.ycname(2) = difName + "server utilization (rho)"
            DrawDeclIOV5.ycname(3) = difName + conNum + ysNew + lsIn1 + "(Lq)"
            DrawDeclIOV5.ycname(4) = difName + conNum + ysNew + sysName + "(Ls)"
            DrawDeclIOV5.ycname(5) = difName + timeStr + ysNew + lsIn1 + "(Wq)"
            DrawDeclIOV5.ycname(6) = difName + timeStr + ysNew + sysName + "(Ws)"
            DrawDeclIOV5.ycname(7) = "Cost (Labor + # WAITING*wait cost)"
            DrawDeclIOV5.ycname(8) = "Cost (Labor + # IN SYSTEM*wait cost)"
            DrawDeclIOV5.ycname(9) = "Effective arrival rate"
            DrawDeclIOV5.ycname(10) = "Probability arriving customer waits, D"
            lsOUT(1) = "Service factor, X"
            lsOUT(2) = "Efficiency factor, F"
            lsOUT(3) = "Avg number of customers being served, H"
            lsOUT(4) = "Avg number of customers not in queue or service, J"
        End If
        ' Models 1 to 5 show 6 rows and models 6 to 9 show 7. Book 2 shows 13 rows so the
        ' finite-source factors fit. Two more rows are added for costs when minmaxtog is 2.
        Select Case DrawDeclIOV5.submodel
            Case 1, 2, 3, 4, 5
                nrows1 = 6
            Case 6, 7, 8, 9
                nrows1 = 7
                If (DrawDeclIOV5.booknumber = 2) Then nrows1 = 13
        End Select

        If DrawDeclIOV5.minmaxtog = 2 Then nrows1 += 2
        ' cumprobq(n) is the running sum P0 + ... + Pn over all 100 entries, including the zeroed
        ' tail.
        sum = 0
        For ii = 0 To 99
            sum = sum + ABPOMQM5.probq(ii)
            ABPOMQM5.cumprobq(ii) = sum
        Next ii
        myresultsgrid = ABPOMQM5.output1.Problem
        ABPOMQM5.ssCreate(myresultsgrid, nrows1, 7)
        ABPOMQM5.ssSetGridSizes(myresultsgrid, 0.8, 0, 0)
        ABPOMQM5.output1.lblTitle.Text = DrawDeclIOV5.yptitle
        For k1 = 3 To 6
            ABPOMQM5.ssColumnforeColor(myresultsgrid, k1, ABPOMQM5.solClranswer)
        Next k1
        For k2 = 5 To 6
            ABPOMQM5.ssColumnforeColor(myresultsgrid, k2, ABPOMQM5.solClranswer)
        Next k2
        ABPOMQM5.ssColumnBackColor(myresultsgrid, 2, 0)
        ABPOMQM5.ssAllowInput(myresultsgrid, 0)
        myresultsgrid.Columns(0).Name = "Parameter"
        myresultsgrid.Columns(1).Name = "Value"
        myresultsgrid.Columns(3).Name = "Parameter"
        myresultsgrid.Columns(4).Name = "Value"

        ' These column headings pair with the multipliers applied to Wq and W below: 60 and 3600
        ' by default, 8 and 24 for index 4, and 5 and 7 for index 5.
        If My.Forms.results.ComboTimeUnit.SelectedIndex = 3 Then
            myresultsgrid.Columns(5).Name = "Minutes"
            myresultsgrid.Columns(6).Name = "Seconds"
        ElseIf My.Forms.results.ComboTimeUnit.SelectedIndex = 2 Then
            myresultsgrid.Columns(5).Name = "Seconds"
            myresultsgrid.Columns(6).Name = "Seconds * 60"
        ElseIf My.Forms.results.ComboTimeUnit.SelectedIndex = 4 Then
            myresultsgrid.Columns(5).Name = "Hours (based on 8 hr day)"
            myresultsgrid.Columns(6).Name = "Hours (based on 24 hr day)"
            myresultsgrid.Columns(5).Width = 1.35 * myresultsgrid.Columns(5).Width 'make wider
            myresultsgrid.Columns(6).Width = myresultsgrid.Columns(5).Width
        ElseIf My.Forms.results.ComboTimeUnit.SelectedIndex = 5 Then
            myresultsgrid.Columns(5).Name = "Days (based on 5 day week)"
            myresultsgrid.Columns(6).Name = "Days (based on 7 day week)"
            myresultsgrid.Columns(5).Width = 1.35 * myresultsgrid.Columns(5).Width 'make wider
            myresultsgrid.Columns(6).Width = myresultsgrid.Columns(5).Width
        Else
            myresultsgrid.Columns(5).Name = "Value * 60"
            myresultsgrid.Columns(6).Name = "Value * 60 * 60"
        End If
        inpf = 1
        myresultsgrid.Refresh()
        ' The warning appears when Wq and W format to the same text.
        If (ABPOMQM5.hFrmt(DrawDeclIOV5.a(5, 4)) = ABPOMQM5.hFrmt(DrawDeclIOV5.a(6, 4))) Then
            MsgBox("The average time in the system and the average waiting " & _
                   "time are about to be displayed as the same number in the value " & _
                   "column. From the two columns on the right of the value column you " & _
                   "can see that they are not the same. You may want to display more " & _
                   "decimals for your answers. You can do this by using FORMAT, Number " & _
                   "of Decimals.")
        End If

        ' On each grid row k, the left pair shows input ii = k+1 and the right pair shows output
        ' ii = k+2. Row 0 therefore shows the model name on the left and utilization (output 2) on
        ' the right.
        For k = 0 To myresultsgrid.RowCount - 1
            ii = k + 1
            If ii <= DrawDeclIOV5.nrows Then
                myresultsgrid.Item(0, k).Value = DrawDeclIOV5.yrname(ii)
                myresultsgrid.Item(1, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 1)))
                If (ii = 1) Then
                    myresultsgrid.Item(0, k).Value = ABPOMQM5.submodname
                    myresultsgrid.Item(1, k).Value = ""
                End If
            End If
            ii += 1
            ' When minmaxtog is 2, a row whose output index reaches one past the row count shows a
            ' cost instead: a(7, 4) at that index and a(8, 4) above it. The Krajewski flag only
            ' changes the caption.
            If ((DrawDeclIOV5.minmaxtog = 2) And (ii >= (1 + myresultsgrid.RowCount))) Then
                If (ii > (1 + myresultsgrid.RowCount)) Then
                    If Not DrawDeclIOV5.Krajewski Then
                        myresultsgrid.Item(3, k).Value = DrawDeclIOV5.ycname(8)
                        myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(8, 4)))
                    Else
                        myresultsgrid.Item(3, k).Value = "Total Cost Rate: Server paid entire time"
                        myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(8, 4)))
                    End If
                ElseIf Not DrawDeclIOV5.Krajewski Then
                    myresultsgrid.Item(3, k).Value = "Cost (Labor + # WAITING * wait cost)"
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(7, 4)))
                Else
                    myresultsgrid.Item(3, k).Value = "Total Cost (Rate): Server paid only when utilized"
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(7, 4)))
                End If
            Else
                ' Outputs 2 to 8 take their label and value from ycname and column 4.
                If (ii <= 8) Then
                    myresultsgrid.Item(3, k).Value = DrawDeclIOV5.ycname(ii)
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4)))
                End If
                ' Wq and W are also shown converted. For example, Wq = 0.5 at the default unit
                ' shows 30 and 1800.
                If (ii = 5) Or (ii = 6) Then
                    If My.Forms.results.ComboTimeUnit.SelectedIndex = 4 Then
                        myresultsgrid.Item(5, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4) * 8))
                        myresultsgrid.Item(6, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4) * 24))
                    ElseIf My.Forms.results.ComboTimeUnit.SelectedIndex = 5 Then
                        myresultsgrid.Item(5, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4) * 5))
                        myresultsgrid.Item(6, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4) * 7))
                    Else
                        myresultsgrid.Item(5, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4) * 60))
                        myresultsgrid.Item(6, k).Value = (ABPOMQM5.hFrmt(DrawDeclIOV5.a(ii, 4) * 3600))
                    End If
                End If
                ' Output 7 is replaced by the effective rate for models 6 and 7, by P0 for the
                ' other models, and left blank for model 2.
                If ii = 7 Then
                    If (DrawDeclIOV5.submodel = 6) Or (DrawDeclIOV5.submodel = 7) Then
                        myresultsgrid.Item(3, k).Value = "Effective arrival rate"
                        myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.efflam))
                    ElseIf DrawDeclIOV5.submodel <> 2 Then
                        myresultsgrid.Item(3, k).Value = "Probability (% of time) system is empty (P0)"
                        myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.probq(0)))
                    Else
                        myresultsgrid.Item(3, k).Value = ""
                        myresultsgrid.Item(4, k).Value = ""
                    End If
                End If
                ' Output 8 is replaced by the blocking probability for models 6 and 7 and by the
                ' effective rate for models 8 and 9.
                If ii = 8 Then
                    If (DrawDeclIOV5.submodel = 6) Or (DrawDeclIOV5.submodel = 7) Then
                        myresultsgrid.Item(3, k).Value = "Probability that system is full"
                        myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.probblock))
                    End If
                    If DrawDeclIOV5.submodel >= 8 Then
                        myresultsgrid.Item(3, k).Value = "Effective arrival rate"
                        myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.efflam))
                    End If
                End If
                If ii = 9 Then
                End If
                ' Outputs 10 to 14 show the finite-source values computed in sas3. Only the 13-row
                ' book 2 layout reaches them.
                If ii = 10 Then
                    myresultsgrid.Item(3, k).Value = lsOUT(1)
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.finQx))
                End If
                If ii = 11 Then
                    myresultsgrid.Item(3, k).Value = "Prob that a customer will have to wait in line, D"
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.probwait))
                End If
                If ii = 12 Then
                    myresultsgrid.Item(3, k).Value = lsOUT(2)
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.finQf))
                End If
                If ii = 13 Then
                    myresultsgrid.Item(3, k).Value = lsOUT(3)
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.finQh))
                End If
                If ii = 14 Then
                    myresultsgrid.Item(3, k).Value = lsOUT(4)
                    myresultsgrid.Item(4, k).Value = (ABPOMQM5.hFrmt(ABPOMQM5.finQj))
                End If
            End If
        Next k

        ' Everything below runs only when reached by GoTo.
        Exit Sub
' Here the remaining measures are derived from Lq and the effective rate: L = Lq + lambda_eff/mu,
' Wq = Lq/lambda_eff and W = L/lambda_eff. For example, model 1 with B = 2 and D = 3 gives L = 2,
' Wq = 2/3 and W = 1. Utilization is recomputed from the effective rate, which lowers it for
' models 6 to 9.
sas3:
        L = Wsum + ABPOMQM5.efflam / D
        W1 = Wsum / ABPOMQM5.efflam
        W = L / ABPOMQM5.efflam
        PerkinsMax = ABPOMQM5.efflam / (D * s)
        DrawDeclIOV5.a(2, 4) = PerkinsMax
        DrawDeclIOV5.a(3, 4) = Wsum
        DrawDeclIOV5.a(4, 4) = L
        DrawDeclIOV5.a(5, 4) = W1
        DrawDeclIOV5.a(6, 4) = W
        ' The last two input rows hold the cost per server and the waiting cost per customer.
        s0 = DrawDeclIOV5.nrows - 1
        DrawDeclIOV5.a(7, 4) = s * DrawDeclIOV5.a(s0, 1) + Wsum * DrawDeclIOV5.a(s0 + 1, 1)
        DrawDeclIOV5.a(8, 4) = s * DrawDeclIOV5.a(s0, 1) + L * DrawDeclIOV5.a(s0 + 1, 1)
        ' For Krajewski, labor in the first cost is charged only in proportion to utilization.
        If DrawDeclIOV5.Krajewski Then
            DrawDeclIOV5.a(7, 4) = s * DrawDeclIOV5.a(s0, 1) * PerkinsMax + L * DrawDeclIOV5.a(s0 + 1, 1)
        End If
        ' Finite-source factors: X = (1/mu) / (1/lambda + 1/mu), H = L - Lq customers in service,
        ' F = H / (N X) and J = N - L customers outside the system.
        If (DrawDeclIOV5.booknumber = 2) And (DrawDeclIOV5.submodel >= 8) Then
            ABPOMQM5.finQx = 1 / D / (1 / B + 1 / D)
            ABPOMQM5.finQh = L - Wsum
            ABPOMQM5.finQf = ABPOMQM5.finQh / (NumCust * ABPOMQM5.finQx)
            ABPOMQM5.finQj = NumCust - L
        End If
        ' With nextStep 1 control goes to the display. With nextStep 2 the cost search goes on.
        Select Case nextStep
            Case 1
                GoTo sass
            Case 2
                ' Each new minimum records the server count and pushes the limit to three past it,
                ' so the search ends three counts after the last improvement.
                tmp2 = DrawDeclIOV5.a(7, 4)
                If tmp2 < qcostMin Then
                    qcostMin = tmp2
                    BestNumberServers = s1
                    maxNumServers = s1 + 3
                End If
                If s1 < maxNumServers Then GoTo sas41
                lineCount = 1
                For ii = 1 To s1
                    lineCount += 1
                    Print("XXXXXX")
                Next ii
                GoTo sass
        End Select
' Starts the cost search from zero servers with an effectively infinite best cost.
sas4:
        s1 = 0
        qcostMin = 1.0E+30
        maxNumServers = 30
' Counts with s1 * D <= B are skipped because their queue has no steady state. For example, B = 5
' and D = 2 make 3 the first count evaluated.
sas41:
        s1 += 1
        ' The message is only recorded, and the search continues.
        If s1 > 29 Then ABPOMQM5.emes1 = "Too many (>30) servers are required"
        If s1 * D <= B Then GoTo sas41
        s = s1
        PerkinsMax = (B / (D * s))
        ' The same formulas as the main branches are rerun for the candidate count s1.
        If Ca = 5 Then
            ABPOMQM5.efflam = B
            Wsum = 0
            tuA = B / D
            sum = 0
            For i1 = 0 To s - 1
                SingleW = tuA ^ i1 / factorial(i1)
                If SingleW < 1.0E-25 Then Exit For
                sum += SingleW
            Next i1
            ReDim ABPOMQM5.probq(99)
            sum = sum + tuA ^ s / (factorial(s) * (1 - PerkinsMax))
            cc = 1 / sum
            ABPOMQM5.probq(0) = cc
            Wsum = ((cc * tuA ^ s * PerkinsMax) / (factorial(s) * (1 - PerkinsMax) ^ 2))
            For i1 = 1 To s
                ABPOMQM5.probq(i1) = cc * tuA ^ i1 / factorial(i1)
                If ABPOMQM5.probq(i1) < 1.0E-25 Then GoTo sas3
            Next i1
            For i1 = s + 1 To ABPOMQM5.nupper
                ABPOMQM5.probq(i1) = cc * tuA ^ i1 / (factorial(s) * s ^ (i1 - s))
            Next i1
        ElseIf Ca = 6 Or Ca = 7 Then
            s0 = 6
            t0 = CInt(DrawDeclIOV5.a(5, 1))
            If t0 = 0 Then
                ABPOMQM5.emes1 = "Maximum system size must be greater than 0"
            End If
            If s > t0 Then ABPOMQM5.emes1 = "We require that # servers <= system size"
            tuA = B / D : sumC = 0 : sumD = 0
            For i1 = 1 To s
                sumC = sumC + tuA ^ i1 / factorial(i1)
            Next i1
            For i1 = s + 1 To t0
                sumD = sumD + PerkinsMax ^ (i1 - s)
            Next i1
            sum = 1 + sumC + tuA ^ s * sumD / factorial(s)
            cc = 1 / sum
            ABPOMQM5.probq(0) = cc
            For i1 = 1 To s
                ABPOMQM5.probq(i1) = ABPOMQM5.probq(i1 - 1) * tuA / i1
            Next i1
            For i1 = s + 1 To t0
                ABPOMQM5.probq(i1) = ABPOMQM5.probq(i1 - 1) * tuA / s
            Next i1
            For i1 = t0 + 1 To 99 : ABPOMQM5.probq(i1) = 0 : Next i1
            If PerkinsMax <> 1 Then
                Wsum = (cc * tuA ^ s * PerkinsMax * (1 - PerkinsMax ^ (t0 - s) - (t0 - s) * PerkinsMax ^ (t0 - s) * (1 - PerkinsMax)))
                Wsum = Wsum / (factorial(s) * (1 - PerkinsMax) ^ 2)
            Else
                Wsum = 0
                For i1 = s + 1 To t0
                    Wsum = Wsum + (i1 - s) * ABPOMQM5.probq(i1)
                Next i1
            End If
            ProbBlockingSysFull = (cc * tuA ^ t0 / (factorial(s) * s ^ (t0 - s)))
            ABPOMQM5.efflam = B * (1 - ProbBlockingSysFull)
            ABPOMQM5.probblock = ABPOMQM5.probq(t0)
        ElseIf Ca = 8 Or Ca = 9 Then
            ' For book 2, rows 2 and 3 are taken as mean times and inverted into rates.
            If DrawDeclIOV5.booknumber = 2 Then
                B = 1 / DrawDeclIOV5.a(2, 1) 'lambda
                D = 1 / DrawDeclIOV5.a(3, 1) 'mu
            End If
            ReDim arrWeight(99)
            s0 = 6
            NumCust = DrawDeclIOV5.a(5, 1)
            x = NumCust
            tuA = B / D
            sum = 0
            For i1 = 0 To s - 1
                If factorial(x - i1) * factorial(i1) > 0 Then SingleW = (factorial(x) / (factorial(x - i1) * factorial(i1)))
                SingleW = SingleW * tuA ^ i1
                pTerms(i1) = SingleW
                sum += SingleW
            Next i1
            For i1 = s To x
                If (factorial(x - i1) * factorial(s) * s ^ (i1 - s)) > 0 Then SingleW = (factorial(x) / (factorial(x - i1) * factorial(s) * s ^ (i1 - s)))
                SingleW = SingleW * tuA ^ i1
                pTerms(i1) = SingleW
                sum += SingleW
            Next i1
            cc = 1 / sum
            ABPOMQM5.efflam = cc * B * x
            ABPOMQM5.probq(0) = cc
            delta = x * cc
            For i1 = 1 To x
                ABPOMQM5.probq(i1) = cc * pTerms(i1)
                ABPOMQM5.efflam = ABPOMQM5.efflam + ABPOMQM5.probq(i1) * B * (x - i1)
                arrWeight(i1) = ABPOMQM5.probq(i1) * (x - i1)
                delta += arrWeight(i1)
            Next i1
            sum = 0 : deltaWait = 0
            For i1 = s To x
                sum = sum + (i1 - s) * ABPOMQM5.probq(i1)
                deltaWait += arrWeight(i1)
            Next i1
            Wsum = sum
            For i1 = x + 1 To 99
                ABPOMQM5.probq(i1) = 0
            Next i1
            ABPOMQM5.probwait = deltaWait / delta
            ABPOMQM5.nupper = NumCust
        End If
        ' nextStep 2 makes sas3 compare this count's cost and loop back to sas41.
        nextStep = 2
        GoTo sas3
    End Sub

End Module
