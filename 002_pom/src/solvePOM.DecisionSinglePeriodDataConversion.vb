' Turns single-period decision data between two layouts in the shared grid a and row count nrows.
' DecSetDataFromModel4to1 reads unit profit, excess and short terms from rows 1 to 3, and
' candidate values with their probabilities from rows 6 onward. It then builds a square payoff
' table with one row per order quantity and one column per demand level. resetDecAnalDatatoModel4
' writes the saved parameters back to the parameter layout and restores the labels and the data
' grid.
Partial Module solvePOM
    Public Sub DecSetDataFromModel4to1()
        Dim col, row As Integer
        Dim dum
        ' The five parameter rows are dropped here, so nrows counts only the candidate values and
        ' the payoff table is nrows by nrows.
        nrows = nrows - 5
        ncols = nrows
        ReDim decValue(nrows)
        ReDim decProb(nrows)
        For col = 1 To nrows
            yrname(col) = "Order" & Str(a(5 + col, 1))
            ycname(col) = "Demand=" & Trim(Str(a(5 + col, 1)))
            decProb(col) = a(5 + col, 2)
            decValue(col) = a(5 + col, 1)
            ' Row 0 of a holds the probability of each demand column.
            a(0, col) = decProb(col)
        Next
        decProfit = a(1, 1)
        decExcess = a(2, 1)
        decShort = a(3, 1)
        For col = 1 To nrows
            For row = 1 To nrows
                dum = decValue(col)
                If decValue(row) < decValue(col) Then dum = decValue(row)
                ' The units sold are the smaller of the order and the demand. For example, order
                ' 10, demand 7, profit 5 and excess -2 give 7*5 + 3*(-2) = 29.
                a(col, row) = dum * decProfit
                If decValue(col) > decValue(row) Then
                    a(col, row) = a(col, row) + (decValue(col) - decValue(row)) * decExcess

                End If
                If decValue(row) > decValue(col) Then
                    a(col, row) = a(col, row) + (decValue(row) - decValue(col)) * decShort
                End If
            Next
        Next

    End Sub

    Sub resetDecAnalDatatoModel4()


        On Error Resume Next
        Dim r As Integer
        ' Only model 4 is restored; for any other model, a, nrows and the labels are left
        ' unchanged.
        If modelNum <> 4 Then Exit Sub
        a(1, 1) = decProfit
        a(2, 1) = decExcess
        a(3, 1) = decShort
        For r = 1 To nrows
            a(5 + r, 2) = decProb(r)
            a(5 + r, 1) = decValue(r)
            yrname(5 + r) = "Value" & Str(r)
        Next
        yrname(4) = ""
        yrname(5) = "Probabilities"


        ' This undoes the subtraction of five in DecSetDataFromModel4to1, so the two routines must
        ' run as a pair or nrows drifts by five.
        nrows = nrows + 5
        ncols = 2

        yrname(1) = "Profit per unit"
        yrname(2) = "Profit per unit EXCESS"
        yrname(3) = "Profit per unit SHORT"

        If Krajewski Then
            yrname(1) = "Marginal profit per unit"
            yrname(2) = "Marginal loss per unit"
            yrname(3) = ""
        End If

        yrname(4) = ""
        yrname(5) = ""

        ycname(1) = "Parameter"
        ycname(2) = "Value"
        ' The grid was reloaded from the payoff table before this ran, so it is loaded again.
        dataform.loadDataGrid()
        dataform.Problem(0, 0).Value = yrname(1)
        dataform.Problem(0, 1).Value = yrname(2)
        dataform.Problem(0, 2).Value = ""
        dataform.Problem(1, 2).Value = ""
        dataform.Problem(0, 3).Value = ""
        dataform.Problem(0, 4).Value = ""
        dataform.Problem(0, 4).Value = "Probability Distribution"
        dataform.Problem.Refresh()


    End Sub
End Module
