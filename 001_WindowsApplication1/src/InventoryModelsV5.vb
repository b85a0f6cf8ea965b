Imports Microsoft.Office.Interop
Module InventoryModelsV5

    ''' <summary>
    ''' Submodel 4 and any value not listed run nothing.
    ''' </summary>
    Public Sub init_inventory()
        module_name = "Inventory"
        Select Case submodel
            Case 1 : Inventory_model1()
            Case 2 : Inventory_model2()
            Case 3 : Inventory_model3()
            Case 5 : Inventory_model5()
            Case 6 : inventory_model6()


        End Select

    End Sub

    ''' <summary>
    ''' Data rows 1 to nrows and the Results label over columns D and E. A negative holding cost
    ''' is a percent of the unit cost in data row pricerow, so its cell holds that product.
    ''' </summary>
    Private Sub inventory_data(ByVal pricerow As Integer)
        data_rows(1, nrows, 1)
        If a(3, 1) < 0 Then
            xlSheet.Cells(7, 1) = rname(3) & " @" & tr(-a(3, 1)) & "%"
            xlSheet.Cells(7, 2) = "=" & tr(-a(3, 1)) & "%*" & cell_name(pricerow + 4, 2)
        End If
        bold_label(4, 4, 2, "", 0)
    End Sub

    ''' <summary>
    ''' Result k on sheet row k + 4: its label in column labelcol and its formula in the next one.
    ''' </summary>
    Private Sub inv_result(ByVal k As Integer, ByVal labelcol As Integer, ByVal label As String, ByVal formula As String)
        xlSheet.Cells(k + 4, labelcol) = label
        xlSheet.Cells(k + 4, labelcol + 1) = formula
    End Sub

    ''' <summary>
    ''' EOQ. Data: D in B5, S in B6, H in B7, unit cost in B8 and, with the reorder rows
    ''' (minmaxtog 2), days per year B9, daily demand B10, lead time B11 and safety stock B12.
    ''' </summary>
    Public Sub Inventory_model1()
        sheet_heading("Economic Order Quantity (EOQ) Model")
        inventory_data(4)
        inv_result(1, 4, "Optimal order quantity (Q*)", "=SQRT(2*B5*B6/B7)")
        inv_result(2, 4, "Maximum Inventory Level (Imax)", "=E5")
        inv_result(3, 4, "Average inventory", "=E6/2")
        inv_result(4, 4, "Orders per period (N)", "=B5/E5")
        inv_result(5, 4, "Annual Setup cost", "=B5*B6/E5")
        inv_result(6, 4, "Annual Holding cost", "=B7*E5/2")
        inv_result(8, 4, "Unit costs (PD)", "=B8*B5")
        If minmaxtog = 2 Then
            ' Whichever of days per year and daily demand is blank comes from the other, d = D/days.
            If a(5, 1) = 0 Then xlSheet.Cells(9, 2) = "=B5/B10" Else xlSheet.Cells(10, 2) = "=B5/B9"
            inv_result(11, 4, "Reorder point", "=B11*B10+B12")
        End If
        ' Safety stock is held all year, so its holding cost joins the total.
        If minmaxtog = 2 AndAlso a(8, 1) > 0 Then
            inv_result(7, 4, "Annual Holding (safety stock)", "=B12*B7")
            inv_result(9, 4, "Total Cost (including units)", "=E9+E10+E11+E12")
        Else
            inv_result(7, 4, "Total Inventory (Holding + Setup) Cost", "=E9+E10")
            inv_result(9, 4, "Total Cost (including units)", "=E11+E12")
        End If
        format_dollar(9, 5, 13, 5)
    End Sub

    ''' <summary>
    ''' Production order quantity. Data: D in B5, S in B6, H in B7, daily production p in B8, days
    ''' per year B9, daily demand d B10 and unit cost B11.
    ''' </summary>
    Public Sub Inventory_model2()
        sheet_heading("Production Order Quantity (POQ) Model")
        inventory_data(7)
        If a(5, 1) = 0 Then xlSheet.Cells(9, 2) = "=B5/B10" Else xlSheet.Cells(10, 2) = "=B5/B9"
        inv_result(1, 4, "Optimal production quantity (Q*)", "=SQRT(2*B5*B6/B7)*SQRT(B8/(B8-B10))")
        inv_result(2, 4, "Maximum Inventory Level (Imax)", "=E5*(B8-B10)/B8")
        inv_result(3, 4, "Average inventory", "=E6/2")
        inv_result(4, 4, "Production runs per period (year)", "=B5/E5")
        inv_result(5, 4, "Annual Setup cost", "=B5*B6/E5")
        inv_result(6, 4, "Annual Holding cost", "=B7*E6/2")
        inv_result(7, 4, "Total Inventory (Holding + Setup) Cost", "=E9+E10")
        inv_result(8, 4, "Unit costs (PD)", "=B11*B5")
        inv_result(9, 4, "Total Cost (including units)", "=E11+E12")
        format_dollar(9, 5, 13, 5)
    End Sub

    ''' <summary>
    ''' Back orders. Data: D in B5, S in B6, H in B7, backorder cost G in B8 and unit cost in B9.
    ''' </summary>
    Public Sub Inventory_model3()
        sheet_heading("Back Order Inventory Model")
        inventory_data(5)
        inv_result(1, 4, "Optimal order quantity (Q*)", "=SQRT(2*B5*B6/B7)*SQRT((B7+B8)/B8)")
        inv_result(2, 4, "Maximum Inventory Level (Imax)", "=E5-E7")
        inv_result(3, 4, "Maximum Inventory Shortage (B)", "=E5*B7/(B7+B8)")
        inv_result(4, 4, "Orders per period (N)", "=B5/E5")
        inv_result(5, 4, "Annual Setup cost", "=B5*B6/E5")
        inv_result(6, 4, "Annual Holding cost", "=B7*E6^2/(2*E5)")
        inv_result(7, 4, "Annual Shortage cost", "=B8*E7^2/(2*E5)")
        inv_result(8, 4, "Unit costs (PD)", "=B9*B5")
        inv_result(9, 4, "Total Cost (including units)", "=E9+E10+E11+E12")
        format_dollar(9, 5, 13, 5)
    End Sub

    ''' <summary>
    ''' Quantity discounts. Data: D in B5, S in B6, H in B7 and from data row 6 on one price range
    ''' a row (from, to, price in B, C, D). Below, one row per priced range costs it at its EOQ,
    ''' raised to the range's lower limit; a range whose EOQ passes its upper limit gets no total
    ''' unless it is the last priced one. The results (F, G) take the range of least total.
    ''' </summary>
    Public Sub Inventory_model5()
        Dim i, src, t, top, last As Integer
        Dim hx, bt, ct, dt, et, ft, tot, pick As String
        ' The file counts the price ranges only; the five parameter rows come before them.
        last = nrows + 5
        sheet_heading("Quantity Discount Model")
        data_rows(1, 3, 1)
        xlSheet.Cells(9, 1) = rname(5)
        xlSheet.Cells(9, 2) = "From"
        xlSheet.Cells(9, 3) = "To"
        xlSheet.Cells(9, 4) = "Price"
        data_rows(6, last, 3)
        ' A negative holding cost is a percent of each range's price.
        hx = "$B$7"
        If a(3, 1) < 0 Then
            xlSheet.Cells(7, 1) = rname(3) & " (percent of price)"
            xlSheet.Cells(7, 2) = "=" & tr(-a(3, 1)) & "%"
        End If
        top = Math.Max(last, 9) + 6
        bold_label(top - 1, 1, 2, "", 0)
        xlSheet.Cells(top, 1) = "Price range"
        xlSheet.Cells(top, 2) = "Q*"
        xlSheet.Cells(top, 3) = "Order quantity"
        xlSheet.Cells(top, 4) = "Annual Setup cost"
        xlSheet.Cells(top, 5) = "Annual Holding cost"
        xlSheet.Cells(top, 6) = "Unit costs (PD)"
        xlSheet.Cells(top, 7) = "Total Cost"
        t = top
        For i = 6 To last
            If a(i, 3) > 0 Then
                src = i + 4
                t = t + 1
                If a(3, 1) < 0 Then hx = "($B$7*D" & tr(src) & ")"
                bt = cell_name(t, 2) : ct = cell_name(t, 3) : dt = cell_name(t, 4)
                et = cell_name(t, 5) : ft = cell_name(t, 6)
                xlSheet.Cells(t, 1) = rname(i)
                xlSheet.Cells(t, 2) = "=SQRT(2*$B$5*$B$6/" & hx & ")"
                xlSheet.Cells(t, 3) = "=MAX(" & bt & ",B" & tr(src) & ")"
                xlSheet.Cells(t, 4) = "=$B$5*$B$6/" & ct
                xlSheet.Cells(t, 5) = "=" & hx & "*" & ct & "/2"
                xlSheet.Cells(t, 6) = "=D" & tr(src) & "*$B$5"
                If i < last And a(i + 1, 3) > 0 Then
                    xlSheet.Cells(t, 7) = "=IF(" & bt & ">C" & tr(src) & ",""""," & dt & "+" & et & "+" & ft & ")"
                Else
                    xlSheet.Cells(t, 7) = "=" & dt & "+" & et & "+" & ft
                End If
            End If
        Next i
        format_dollar(top + 1, 4, t, 7)
        tot = rowcolraange2(False, top + 1, 7, t - top, 1)
        pick = ",MATCH(G13," & tot & ",0))"
        bold_label(4, 6, 2, "", 0)
        inv_result(1, 6, "Optimal order quantity (Q*)", "=INDEX(" & rowcolraange2(False, top + 1, 3, t - top, 1) & pick)
        inv_result(2, 6, "Maximum Inventory Level (Imax)", "=G5")
        inv_result(3, 6, "Average inventory", "=G6/2")
        inv_result(4, 6, "Orders per period (N)", "=B5/G5")
        inv_result(5, 6, "Annual Setup cost", "=B5*B6/G5")
        inv_result(6, 6, "Annual Holding cost", "=INDEX(" & rowcolraange2(False, top + 1, 5, t - top, 1) & pick)
        inv_result(8, 6, "Unit costs (PD)", "=INDEX(" & rowcolraange2(False, top + 1, 6, t - top, 1) & pick)
        inv_result(9, 6, "Total Cost (including units)", "=MIN(" & tot & ")")
        format_dollar(9, 7, 13, 7)
    End Sub

    ''' <summary>
    ''' ABC analysis. Data: one item a row, demand in B and unit price in C, then the A and B
    ''' percents (value1, value2). The results list the items by dollar volume, largest first,
    ''' with their share, running share and category: an item moves to the next letter when the
    ''' running share before it passes the A percent (from A) or A + B percent (from B).
    ''' </summary>
    Public Sub inventory_model6()
        Dim i, k, t, top, v1, v2, tmp As Integer
        Dim order(nrows) As Integer
        sheet_heading("ABC Analysis")
        xlSheet.Cells(4, 2) = cname(1)
        xlSheet.Cells(4, 3) = cname(2)
        data_rows(1, nrows, 2)
        v1 = nrows + 5 : v2 = nrows + 6
        xlSheet.Cells(v1, 1) = "Percent of dollar volume for A"
        xlSheet.Cells(v1, 2) = value1
        xlSheet.Cells(v2, 1) = "Percent of dollar volume for B"
        xlSheet.Cells(v2, 2) = value2
        ' The solver's exchange sort, so equal dollar volumes come out in its order.
        For i = 1 To nrows
            order(i) = i
        Next i
        For i = 1 To nrows - 1
            For k = i + 1 To nrows
                If a(order(i), 1) * a(order(i), 2) < a(order(k), 1) * a(order(k), 2) Then
                    tmp = order(i) : order(i) = order(k) : order(k) = tmp
                End If
            Next k
        Next i
        top = nrows + 8
        bold_label(top, 1, 2, "", 0)
        xlSheet.Cells(top + 1, 1) = "Item name"
        xlSheet.Cells(top + 1, 2) = "Demand"
        xlSheet.Cells(top + 1, 3) = "Price"
        xlSheet.Cells(top + 1, 4) = "Dollar Volume"
        xlSheet.Cells(top + 1, 5) = "Percent of $-Vol"
        xlSheet.Cells(top + 1, 6) = "Cumultv $-vol %"
        xlSheet.Cells(top + 1, 7) = "Category"
        For i = 1 To nrows
            t = top + 1 + i
            xlSheet.Cells(t, 1) = "=A" & tr(order(i) + 4)
            xlSheet.Cells(t, 2) = "=B" & tr(order(i) + 4)
            xlSheet.Cells(t, 3) = "=C" & tr(order(i) + 4)
            xlSheet.Cells(t, 4) = "=B" & tr(t) & "*C" & tr(t)
            xlSheet.Cells(t, 5) = "=D" & tr(t) & "/$D$" & tr(top + nrows + 2)
            If i = 1 Then
                xlSheet.Cells(t, 6) = "=E" & tr(t)
                xlSheet.Cells(t, 7) = "A"
            Else
                xlSheet.Cells(t, 6) = "=F" & tr(t - 1) & "+E" & tr(t)
                xlSheet.Cells(t, 7) = "=IF(G" & tr(t - 1) & "=""A"",IF(F" & tr(t - 1) & "<=$B$" & tr(v1) & "/100,""A"",""B""),IF(G" &
                    tr(t - 1) & "=""B"",IF(F" & tr(t - 1) & "<=($B$" & tr(v1) & "+$B$" & tr(v2) & ")/100,""B"",""C""),""C""))"
            End If
        Next i
        t = top + nrows + 2
        xlSheet.Cells(t, 1) = "TOTAL"
        xlSheet.Cells(t, 2) = "=SUM(" & colraange2(False, top + 2, 2, nrows - 1) & ")"
        xlSheet.Cells(t, 4) = "=SUM(" & colraange2(False, top + 2, 4, nrows - 1) & ")"
        format_dollar(top + 2, 4, t, 4)
    End Sub
End Module
