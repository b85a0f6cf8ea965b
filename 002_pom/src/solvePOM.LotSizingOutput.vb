' Builds the lot-sizing results grid from the input matrix a and the solver's shared results. It
' reads setup, holding and stockout costs, initial inventory and lead time from column 0 of a. It
' then solves each of methods 1 to 5 and re-solves the selected method. Finally it fills one row
' per period plus initial-inventory, totals, average-demand and total-cost rows, using order
' receipts, releases and cumulative inventory.
Partial Module solvePOM
    Dim demand() As Object


    Sub slvlotout()

        Dim i As Integer, br As Integer, bc As Integer
        Dim j As Integer, t As Integer, col As String
        Dim c As Object, saveMethod As Integer

        With output1

            ReDim qlot(nrows + qlotConstant) 'set order quantity array
            ReDim orderReceipt(nrows)
            lead_time = a(3, 0)
            ' Releases are kept only up to nrows - lead_time, since a release in period t is
            ' received lead_time periods later; with nrows = 8 and lead_time = 2 the last release
            ' index is 6.
            ReDim orderRelease(nrows - lead_time)

            For i = 1 To nrows
                lotB(i) = a(i, 1)
            Next


            s = a(1, 0)
            h = a(2, 0)
            xinit = a(0, 0)
            g = a(4, 0)
            multiple_solutions = True


            ' All five methods are solved in turn, then the user's method is restored and solved
            ' last. This leaves the shared arrays and totals used below holding that method's
            ' results.
            saveMethod = method
            For i = 1 To 5
                method = i
                lotSolveit(method)
            Next
            method = saveMethod
            lotSolveit(method)

            lead_time = a(3, 0)
            ' Rows are initial inventory, nrows periods, then totals, average demand and total
            ' cost, giving nrows + 4.
            ssCreate(.Problem, nrows + 4, 8)

            For i = 0 To 2
                .Problem.Columns(i).Name = ycname(i)
            Next i

            For i = 3 To 7
                ssColumnforeColor(.Problem, i, solClranswer2)
            Next i
            .Problem.Columns(2).Name = "Order receipt"

            ' With no lead time a release coincides with its receipt, so the release column is
            ' hidden rather than repeated.
            If lead_time > 0 Then
                .Problem.Columns(3).Name = "Order release"
            Else
                .Problem.Columns(3).Visible = False
            End If
            .Problem.Columns(4).Name = "Inventory"
            .Problem.Columns(5).Name = "Holding Cost" & vbCr & Format(h, "$###.00")
            .Problem.Columns(6).Name = "Stockout cost" & vbCr & Format(g, "$###.00")
            .Problem.Columns(7).Name = "Setup Cost" & vbCr & Format(s, "$###.00")

            Dim grWidth = 0.9
            ' The stockout column is shown only when some shortage cost was incurred, and the grid
            ' width shrinks from 0.9 to 0.8 to fit it.
            If totalShort = 0 Then
                .Problem.Columns(6).Visible = False
                grWidth = 0.9
            Else
                .Problem.Columns(6).Visible = True
                grWidth = 0.8
            End If

            output1.lblTitle.Text = "Lot-sizing"

            ssSetGridSizes(.Problem, grWidth, 0, 0)
            ssAllowInput(.Problem, 0)

            .Problem.Refresh()

            ' A receipt in period 1 with a positive lead time implies a release before the
            ' horizon, which has no row of its own.
            If orderReceipt(1) > 0 And lead_time > 0 Then
                MsgBox("An order release was placed prior to period 1. This will not show up in the results but the receipt of that order will.")
            End If

            For br = 0 To .Problem.RowCount
                ' bc is the label column for the EOQ and POQ rows: the release column when
                ' visible, otherwise the receipt column.
                If .Problem.Columns(3).Visible = True Then
                    bc = 3
                Else
                    bc = 2
                End If
                j = br : t = br : col = "$$####.##"

                Select Case j
                    Case 0
                        .Problem(0, br).Value = "Initial Inventory"
                        .Problem(4, br).Value = xinit
                        ssRowCellForeColor(.Problem, br, 4, 0)
                    Case 1 To nrows
                        .Problem(0, br).Value = yrname(t) ' set the period number
                        .Problem(1, br).Value = hFrmt(a(j, 1)) 'demand column

                        ssRowCellForeColor(.Problem, br, 2, solClranswer)


                        If (orderReceipt(t) > 0) Then
                            .Problem(2, br).Value = hFrmt(orderReceipt(t)) 'order in self
                        End If

                        ' Guards the read of orderRelease, whose upper bound is nrows - lead_time.
                        If t <= nrows - lead_time Then
                            If (orderRelease(t) > 0) Then
                                .Problem(3, br).Value = hFrmt(orderRelease(t)) 'order release column
                            End If
                        End If

                        .Problem(4, br).Value = hFrmt(cumtab(t)) 'inventory

                        ' Positive inventory is charged at h and negative inventory at g; for
                        ' example, cumtab = -5 with g = 2 shows 10 under stockout, and zero
                        ' inventory shows neither cost.
                        If cumtab(t) > 0 Then
                            c = cumtab(t) * h
                            .Problem(5, br).Value = hFrmt(c)
                        ElseIf cumtab(t) < 0 Then
                            c = cumtab(t) * -(g)
                            .Problem(6, br).Value = hFrmt(c)
                        End If

                        ' The setup cost is charged once in each period that receives an order.
                        If orderReceipt(t) > 0 Then
                            .Problem(7, br).Value = hFrmt(s)
                        End If

                    Case nrows + 1
                        For i = 1 To 7
                            ssRowCellForeColor(.Problem, br, i, solClranswer)
                        Next i


                        .Problem(0, br).Value = "Totals"
                        .Problem(1, br).Value = hFrmt(totDem)
                        .Problem(2, br).Value = hFrmt(totmade)
                        ' Everything made is both released and received, so totmade fills both
                        ' order columns.
                        .Problem(3, br).Value = hFrmt(totmade)
                        .Problem(4, br).Value = hFrmt(xtot)
                        .Problem(5, br).Value = hFrmt(totalhold)
                        .Problem(6, br).Value = hFrmt(totalShort)
                        .Problem(7, br).Value = hFrmt(setuptotal)

                    Case nrows + 2
                        .Problem(0, br).Value = "Average demand"
                        ssRowCellForeColor(.Problem, br, 1, solClranswer2)
                        .Problem(1, br).Value = hFrmt(totDem / nrows)

                        ' EOQ is shown only for methods 3 and 4, and POQ only for method 4 in the
                        ' next row.
                        If method = 3 Or method = 4 Then

                            ssRowCellForeColor(.Problem, br, bc, solClranswer2)
                            .Problem(bc, br).Value = "EOQ ="
                            ssRowCellForeColor(.Problem, br, 4, solClranswer2)
                            .Problem(4, br).Value = hFrmt(eoq)
                        End If

                    Case nrows + 3
                        .Problem(0, br).Value = "Total cost ="
                        ssRowCellForeColor(.Problem, br, 1, solClranswer)
                        ' Total cost is the sum of the holding, setup and shortage totals shown in
                        ' the totals row.
                        .Problem(1, br).Value = hFrmt(totalhold + setuptotal + totalShort)
                        If method = 4 Then

                            ssRowCellForeColor(.Problem, br, bc, solClranswer2)
                            .Problem(bc, br).Value = "POQ ="
                            ssRowCellForeColor(.Problem, br, 4, solClranswer2)
                            Dim tempObj = lot_ipoq
                            .Problem(4, br).Value = hFrmt(tempObj)
                        End If

                End Select
            Next br
        End With
    End Sub

End Module
