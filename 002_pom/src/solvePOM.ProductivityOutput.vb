' Turns a grid of output and input quantities in DrawDeclIOV5.a into partial productivity figures
' and shows them in the output1.Problem grid. Row 1 of a holds output, rows 2 to nrows hold
' inputs, column 1 holds unit prices and columns 2 to ncols hold periods. When the inputs have
' prices, the input costs are summed into an extra multifactor row. The module-level Productivity
' and prodChanges arrays are filled first, and the display loop then reads them, so the
' computation must run before the grid is filled.
Option Strict Off
Option Explicit On
Partial Module solvePOM

    Public Sub slvProdout()

        ' Sized one row and two columns beyond the data because the multifactor row and the ncols
        ' = 2 branch write up to row nrows + 1 and column 4.
        ReDim Productivity(DrawDeclIOV5.nrows + 1, DrawDeclIOV5.ncols + 2)
        ' prodChanges is only allocated for three or more columns, which matches the j > 2 guard
        ' that is the only way it is written.
        If DrawDeclIOV5.ncols > 2 Then
            ReDim prodChanges(DrawDeclIOV5.nrows, DrawDeclIOV5.ncols)
        End If
        Dim i, j, k As Integer
        Dim pchange As Single
        For i = 1 To DrawDeclIOV5.nrows - 1 Step 1
            For j = 2 To DrawDeclIOV5.ncols Step 1
                ' Productivity row i is output divided by input row i + 1, so row 1 belongs to the
                ' first input; for example, output 100 over 5 labour units gives 20.
                Productivity(i, j) = DrawDeclIOV5.a(1, j) / DrawDeclIOV5.a(i + 1, j)
                If j > 2 Then prodChanges(i, j) = Productivity(i, j) / Productivity(i, j - 1)
            Next j
        Next i

        Dim startRow As Integer : startRow = 0 : prodAggregate = False
        ' A positive price on the first input switches on the aggregate row, and startRow then
        ' adds one display row for it.
        If DrawDeclIOV5.a(2, 1) > 0 Then
            startRow = 1 : prodAggregate = True
            DrawDeclIOV5.yrname(DrawDeclIOV5.nrows + 1) = "Multifactor Input ($)"
            For j = 2 To DrawDeclIOV5.ncols
                pchange = 0
                For i = 2 To DrawDeclIOV5.nrows
                    ' Priced cost of each input is summed; for example, 10 × 5 + 20 × 2 = 90.
                    pchange = pchange + DrawDeclIOV5.a(i, 1) * DrawDeclIOV5.a(i, j)
                Next i
                DrawDeclIOV5.a(DrawDeclIOV5.nrows + 1, j) = pchange
                ' With no output price, productivity is quantity per dollar of input (100 / 90 ≈
                ' 1.11); otherwise output is valued at its price first.
                If DrawDeclIOV5.a(1, 1) = 0 Then
                    Productivity(DrawDeclIOV5.nrows, j) = DrawDeclIOV5.a(1, j) / pchange
                Else
                    Productivity(DrawDeclIOV5.nrows, j) = DrawDeclIOV5.a(1, j) * DrawDeclIOV5.a(1, 1) / pchange
                End If
                If j > 2 Then
                    prodChanges(DrawDeclIOV5.nrows, j) = _
                        Productivity(DrawDeclIOV5.nrows, j) / Productivity(DrawDeclIOV5.nrows, j - 1)
                End If
            Next j

        End If

        ' In the single-period priced case, column 3 is the plain ratio and column 4 divides by
        ' priced cost; for example, 100 / (10 × 5) = 2.
        If DrawDeclIOV5.ncols = 2 And DrawDeclIOV5.a(2, 1) > 0 Then
            Productivity(DrawDeclIOV5.nrows, 4) = Productivity(DrawDeclIOV5.nrows, 3)
            For i = 0 To DrawDeclIOV5.nrows
                Productivity(i + 1, 3) = DrawDeclIOV5.a(1, 2) / DrawDeclIOV5.a(i + 1, 2)
                Productivity(i + 1, 4) = DrawDeclIOV5.a(1, 2) / (DrawDeclIOV5.a(i + 1, 2) * DrawDeclIOV5.a(i + 1, 1))
            Next i
        End If


        ' Grid width depends on the period count: 4 columns or 5 (with prices) for one period, 7
        ' for two, and otherwise 2 × ncols, with column 0 holding row labels.
        If DrawDeclIOV5.ncols = 2 Then
            If DrawDeclIOV5.a(2, 1) = 0 Then
                ssCreate(output1.Problem, DrawDeclIOV5.nrows + startRow, 4)
                output1.Problem.Show()

                For j = 1 To DrawDeclIOV5.ncols
                    output1.Problem.Columns(j).HeaderText = DrawDeclIOV5.ycname(j)
                Next j

                output1.Problem.Columns(3).HeaderText = "Productivity"
                output1.Problem.Columns(3).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer)
                ssColumnforeColor(output1.Problem, 3, solClranswer)
            Else
                ssCreate(output1.Problem, DrawDeclIOV5.nrows + startRow, 5)
                output1.Problem.Show()

                For j = 1 To DrawDeclIOV5.ncols
                    output1.Problem.Columns(j).HeaderText = DrawDeclIOV5.ycname(j)
                Next j

                output1.Problem.Columns(3).HeaderText = "Input Productivity"
                output1.Problem.Columns(3).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer2)
                ssColumnforeColor(output1.Problem, 3, solClranswer2)
                output1.Problem.Columns(4).HeaderText = "Dollar Productivity"
                output1.Problem.Columns(4).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer)
                ssColumnforeColor(output1.Problem, 4, solClranswer)
            End If

        ElseIf DrawDeclIOV5.ncols = 3 Then
            ssCreate(output1.Problem, DrawDeclIOV5.nrows + startRow, 7)
            For j = 1 To DrawDeclIOV5.ncols
                output1.Problem.Columns(j).HeaderText = DrawDeclIOV5.ycname(j)
            Next j
            output1.Problem.Columns(4).HeaderText = DrawDeclIOV5.ycname(2) & " Productivity"
            output1.Problem.Columns(4).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer2)
            ssColumnforeColor(output1.Problem, 4, solClranswer2)

            output1.Problem.Columns(5).HeaderText = DrawDeclIOV5.ycname(3) & " Productivity"
            output1.Problem.Columns(5).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer2)
            ssColumnforeColor(output1.Problem, 5, solClranswer2)
            output1.Problem.Columns(6).HeaderText = "Productivity Change"
            output1.Problem.Columns(6).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer)
            ssColumnforeColor(output1.Problem, 6, solClranswer)
        Else
            ssCreate(output1.Problem, DrawDeclIOV5.nrows + startRow, 2 * DrawDeclIOV5.ncols)
            For j = 1 To DrawDeclIOV5.ncols
                output1.Problem.Columns(j).HeaderText = DrawDeclIOV5.ycname(j)
            Next j
            ' For ncols = 4, grid columns 5 to 7 take the names of data columns 2 to 4.
            For j = DrawDeclIOV5.ncols + 1 To 2 * DrawDeclIOV5.ncols - 1
                output1.Problem.Columns(j).HeaderText = DrawDeclIOV5.ycname(j -
                    (DrawDeclIOV5.ncols - 1)) & " Productivity"
                output1.Problem.Columns(j).CellTemplate.Style.ForeColor = ColorTranslator.FromOle(solClranswer)
                ssColumnforeColor(output1.Problem, j, solClranswer)
            Next j
        End If

        output1.Problem.Visible = True

        ' Grid row j shows data row j + 1, so grid row 0 is the output row; filling stops early
        ' when readytoload turns False.
        For j = 0 To output1.Problem.RowCount - 1
            If readytoload = False Then Exit Sub
            i = j + 1
            output1.Problem(0, j).Value = DrawDeclIOV5.yrname(i)
            If DrawDeclIOV5.ncols = 2 And DrawDeclIOV5.a(2, 1) = 0 Then
                k = 1
                Do While k <= 2
                    ' Because And binds tighter than Or, the price column is shown only for input
                    ' rows, while quantity is shown for every row.
                    If i > 1 And i <= DrawDeclIOV5.nrows Or k = 2 Then output1.Problem(k, j).Value = hFrmt(DrawDeclIOV5.a(i, k))
                    k = k + 1
                Loop
                If i > 1 Then output1.Problem(3, j).Value = hFrmt(Productivity(i - 1, 2))
            ElseIf DrawDeclIOV5.ncols = 2 And DrawDeclIOV5.a(2, 1) > 0 Then
                ' Output quantity is pinned to grid row 0 on every pass, because the guards below
                ' skip i = 1.
                output1.Problem(2, 0).Value = hFrmt(DrawDeclIOV5.a(1, 2))
                k = 1
                Do While k <= 4
                    If i > 1 And i <= DrawDeclIOV5.nrows And k <= 2 Then output1.Problem(k, j).Value = hFrmt(DrawDeclIOV5.a(i, k))
                    If i > 1 And i <= DrawDeclIOV5.nrows And k = 3 Then output1.Problem(k, j).Value = hFrmt(Productivity(i - 1, 2))
                    If i > 1 And i <= DrawDeclIOV5.nrows And k = 4 Then output1.Problem(k, j).Value = hFrmt(DrawDeclIOV5.a(1, 2) / (DrawDeclIOV5.a(i, 1) * DrawDeclIOV5.a(i, 2)))
                    k = k + 1
                Loop
                ' On the multifactor row only column 4 is filled, and it holds the aggregate
                ' productivity from the Productivity row nrows.
                If i = DrawDeclIOV5.nrows + 1 Then output1.Problem(4, j).Value = hFrmt(Productivity(i - 1, 2))
            ElseIf DrawDeclIOV5.ncols = 3 Then
                k = 1
                Do While k <= 3
                    ' Price appears only on input rows, while both period quantities also appear
                    ' on the output row.
                    If i > 1 And i <= DrawDeclIOV5.nrows Or k = 2 Or k = 3 Then output1.Problem(k, j).Value = hFrmt(DrawDeclIOV5.a(i, k))
                    k = k + 1
                Loop


                If i > 1 Then
                    output1.Problem(4, j).Value = hFrmt(Productivity(i - 1, 2))
                    output1.Problem(5, j).Value = hFrmt(Productivity(i - 1, 3))
                    k = 2
                    ' A ratio of 1.25 between the two periods becomes 0.25, which is shown as 25%.
                    Dim capPchg As Object = prodChanges(i - 1, k + 1) - 1
                    If capPchg > 0 Then
                        output1.Problem(6, j).Value = hFrmt(100 * capPchg) & "%"
                    ElseIf capPchg = 0 Then
                        output1.Problem(6, j).Value = "0"
                    ElseIf capPchg < 0 Then
                        output1.Problem(6, j).Value = hFrmt(100 * capPchg) & "%"
                        ' Falls are additionally coloured with OLE value 255, which is red.
                        ssRowCellForeColor(output1.Problem, j, 6, 255)
                    End If
                End If

            Else
                For k = 1 To DrawDeclIOV5.ncols
                    output1.Problem(k, j).Value = hFrmt(DrawDeclIOV5.a(i, k))
                Next k
                For k = DrawDeclIOV5.ncols + 1 To 2 * DrawDeclIOV5.ncols - 1
                    ' Grid column k maps to Productivity column k − ncols + 1, and only positive
                    ' values are written.
                    If i > 1 And Productivity(i - 1, k - DrawDeclIOV5.ncols + 1) > 0 Then _
                        output1.Problem(k, j).Value = _
                        hFrmt(Productivity(i - 1, k - DrawDeclIOV5.ncols + 1))
                Next k
            End If
        Next j
        ssSetGridSizes(output1.Problem, 0.8, 0, 0)
        ssAllowInput(output1.Problem, 0)
        ' The two-period layout widens the change column by half.
        If DrawDeclIOV5.ncols = 3 Then output1.Problem.Columns(6).Width = 1.5 * output1.Problem.Columns(6).Width

        output1.lblTitle.Text = DrawDeclIOV5.yptitle
        output1.Problem.Refresh()

    End Sub

End Module
