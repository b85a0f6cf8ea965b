Imports pom.Globals
Imports pom.DrawDeclIOV5
Imports pom.ABPOMQM5
Imports pom.CDpom5
Imports pom.ErrMsgs
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing.Color

Partial Module solvePOM

	Sub slvcapout()
		Dim first As Boolean
		Dim second As Boolean
		Dim nfact As Single
		Dim i As Integer
		Dim scrnum As Integer
		Dim nprv As Integer
		Dim realcnt As Single
		Dim sumpvfact As Single
		Dim sumpv As Single
		Dim sumpvinf As Single
		Dim sumpvoutf As Single
		Dim sumpvnet As Single
		Dim j As Integer
		Dim pvfact As Single
		With output1.Problem

			Select Case method
				Case 1 ' p/v
					yrname(nrows + 1) = "Total"
					nprv = ncols + 5
					' now lets see if either of the cash flows is all blank
					For i = 0 To nrows
						If a(i, 1) > 0 Then
							first = True
						End If
						If a(i, 2) > 0 Then
							second = True
						End If
					Next i
					scrnum = nrows + 2
					If method = 2 Then scrnum = scrnum + 1
					ssCreate(output1.Problem, scrnum, nprv) ' change number of rows
					output1.lblTitle.Text = yptitle
					nfact = 1
					For i = 1 To ncols
						.Columns(i).Name = ycname(i)
					Next i

					ycname(3) = "PV Factor"
					ssColumnforeColor(output1.Problem, 3, solClranswer2)
					ycname(4) = "PV Inflow"
					ssColumnforeColor(output1.Problem, 4, solClranswer2)
					ycname(5) = "PV Outflow"
					ssColumnforeColor(output1.Problem, 5, solClranswer2)
					ycname(6) = "PV (Inflow-outflow)"
					ssColumnforeColor(output1.Problem, 6, solClranswer2)

					.Columns(ncols + 1).Name = "PV Factor"
					.Columns(ncols + 2).Name = "PV Inflow"
					.Columns(ncols + 3).Name = "PV Outflow"
					.Columns(ncols + 4).Name = "PV (Inflow-Outflow)"

					' With only the first column filled, the inflow and outflow columns are hidden
					' and the net column is relabelled. With only the second column filled,
					' neither branch runs.
					If first And second Then
						.Columns(ncols + 2).Visible = True
						.Columns(ncols + 3).Visible = True
						.Columns(ncols + 4).Visible = True
					ElseIf first Then
						.Columns(ncols + 2).Visible = False
						.Columns(ncols + 3).Visible = False
						.Columns(ncols + 4).Visible = True
						.Columns(ncols + 4).Name = "Present value" ' this should be setting the heading to pretty 
						ycname(6) = "Present value" ' this should be setting the heading to pretty 

					End If

					sumpvfact = 0
					realcnt = 0
					sumpvinf = 0
					sumpv = 0
					sumpvoutf = 0
					sumpvnet = 0
					For j = 0 To nrows
						' Discount factor for year j, e.g. value1 = 0.1 and j = 2 gives 1 / 1.21 =
						' 0.8264. Year 0 is never discounted.
						pvfact = 1 / (1 + value1) ^ (j)
						a(j, ncols + 1) = pvfact 'for j = 0 -->  n
						sumpvfact = sumpvfact + pvfact

						a(j, ncols + 2) = a(j, 1) * pvfact
						sumpv = sumpv + a(j, ncols + 2)

						a(j, ncols + 3) = a(j, 2) * pvfact
						sumpvoutf = sumpvoutf + a(j, ncols + 3)

						a(j, ncols + 4) = a(j, ncols + 2) - a(j, ncols + 3)
						sumpvnet = sumpvnet + a(j, ncols + 4)

						realcnt = realcnt + a(j, 1)
						sumpvinf = sumpvinf + a(j, 2)
					Next j

					' The totals row holds plain sums for the first two columns and discounted
					' sums for the rest.
					a(nrows + 1, 1) = realcnt
					a(nrows + 1, 2) = sumpvinf
					a(nrows + 1, ncols + 1) = sumpvfact
					a(nrows + 1, ncols + 2) = sumpv
					a(nrows + 1, ncols + 3) = sumpvoutf
					a(nrows + 1, ncols + 4) = sumpvnet


				Case 2 ' irr
					yrname(nrows + 1) = "Total"
					nprv = ncols + 5
					' now lets see if either of the cash flows is all blank
					For i = 0 To nrows
						If a(i, 1) > 0 Then
							first = True
						End If
						If a(i, 2) > 0 Then
							second = True
						End If
					Next i
					scrnum = nrows + 2
					' The extra row is the IRR line shown above the yearly rows.
					If method = 2 Then scrnum = scrnum + 1
					ssCreate(output1.Problem, scrnum, nprv) ' change number of rows
					output1.lblTitle.Text = yptitle
					nfact = 1
					For i = 1 To ncols
						.Columns(i).Name = ycname(i)
					Next i

					ycname(3) = "PV Factor"
					ssColumnforeColor(output1.Problem, 3, solClranswer)
					ycname(4) = "PV Inflow"
					ssColumnforeColor(output1.Problem, 4, solClranswer2)
					ycname(5) = "PV Outflow"
					ssColumnforeColor(output1.Problem, 5, solClranswer2)
					ycname(6) = "PV (Inflow-outflow)"
					ssColumnforeColor(output1.Problem, 6, solClranswer2)

					.Columns(ncols + 1).Name = "PV Factor"
					.Columns(ncols + 2).Name = "PV Inflow"
					.Columns(ncols + 3).Name = "PV Outflow"
					.Columns(ncols + 4).Name = "PV (Inflow-Outflow)"

					If first And second Then
						.Columns(ncols + 2).Visible = True
						.Columns(ncols + 3).Visible = True
						.Columns(ncols + 4).Visible = True
					ElseIf first Then
						.Columns(ncols + 2).Visible = False
						.Columns(ncols + 3).Visible = False
						.Columns(ncols + 4).Visible = True
						.Columns(ncols + 4).Name = "Present value" ' this should be setting the heading to pretty 
						ycname(6) = "Present value" ' this should be setting the heading to pretty 
					End If

					' first solve the present value equation when r=0 to see if it is positive
					value1 = 0
					' At r = 0 the net is the undiscounted net, so a negative sum means no rate in
					' 0..1 can bring it to zero.
					sumpvfact = 0
					realcnt = 0
					sumpvinf = 0
					sumpv = 0
					sumpvoutf = 0
					sumpvnet = 0
					For j = 0 To nrows
						pvfact = 1 / (1 + value1) ^ (j)
						a(j, ncols + 1) = pvfact 'for j = 0 -->  n
						sumpvfact = sumpvfact + pvfact

						a(j, ncols + 2) = a(j, 1) * pvfact
						sumpv = sumpv + a(j, ncols + 2)

						a(j, ncols + 3) = a(j, 2) * pvfact
						sumpvoutf = sumpvoutf + a(j, ncols + 3)

						a(j, ncols + 4) = a(j, ncols + 2) - a(j, ncols + 3)
						sumpvnet = sumpvnet + a(j, ncols + 4)

						realcnt = realcnt + a(j, 1)
						sumpvinf = sumpvinf + a(j, 2)
					Next j

					a(nrows + 1, 1) = realcnt
					a(nrows + 1, 2) = sumpvinf
					a(nrows + 1, ncols + 1) = sumpvfact
					a(nrows + 1, ncols + 2) = sumpv
					a(nrows + 1, ncols + 3) = sumpvoutf
					a(nrows + 1, ncols + 4) = sumpvnet
					If sumpvnet < 0 Then
						MsgBox("The internal rate of return on this investment is negative")
						ssCreate(output1.Problem, 1, 1)
						output1.Problem(0, 0).Value = "Negative IRR"
						Exit Sub
					End If

					' now solve the present backward at 1.00 r

					value1 = 1
					sumpvfact = 0
					realcnt = 0
					sumpvinf = 0
					sumpv = 0
					sumpvoutf = 0
					sumpvnet = 0
					For j = 0 To nrows
						pvfact = 1 / (1 + value1) ^ (j)
						a(j, ncols + 1) = pvfact 'for j = 0 -->  n
						sumpvfact = sumpvfact + pvfact

						a(j, ncols + 2) = a(j, 1) * pvfact
						sumpv = sumpv + a(j, ncols + 2)

						a(j, ncols + 3) = a(j, 2) * pvfact
						sumpvoutf = sumpvoutf + a(j, ncols + 3)

						a(j, ncols + 4) = a(j, ncols + 2) - a(j, ncols + 3)
						sumpvnet = sumpvnet + a(j, ncols + 4)
						realcnt = realcnt + a(j, 1)
						sumpvinf = sumpvinf + a(j, 2)
					Next j

					a(nrows + 1, 1) = realcnt
					a(nrows + 1, 2) = sumpvinf
					a(nrows + 1, ncols + 1) = sumpvfact
					a(nrows + 1, ncols + 2) = sumpv
					a(nrows + 1, ncols + 3) = sumpvoutf
					a(nrows + 1, ncols + 4) = sumpvnet
					' A net still positive at r = 1 means the root lies above the searched
					' interval.
					If sumpvnet > 0.0# Then
						MsgBox("The internal rate of return on this investment is greater than 100%! That is the limit for this program.", MsgBoxStyle.OkOnly, Nothing)
						ssCreate(output1.Problem, 1, 1)
						output1.Problem(0, 0).Value = "The internal rate of return on this investment is greater than 100%! That is the limit for this program."
						Exit Sub
					End If

					' find the root of sumpvnet with a binary search on the interval 0 to 1.0

					Dim lb As Single ' this will be the lower bound so lowerbound < root  <= upperbound
					Dim ub As Single ' this will be the upper bound so lowerbound < root  <= upperbound
					lb = 0 ' the value must be greater than lowerbound 
					ub = 1
					' Bisection keeps lb < root <= ub: a negative net means the rate is too high,
					' so the upper bound moves down. The loop ends when the tolerance is met or
					' the interval can no longer be halved, and 0.01 is in the same units as the cash flows.
					Do
						xmid = (lb + ub) / 2

						value1 = xmid

						sumpvfact = 0
						realcnt = 0
						sumpvinf = 0
						sumpv = 0
						sumpvoutf = 0
						sumpvnet = 0
						' Each probe overwrites the discounted columns and the totals row, so the
						' grid ends up showing the table at the rate where the search stopped.
						For j = 0 To nrows
							pvfact = 1 / (1 + value1) ^ (j)
							a(j, ncols + 1) = pvfact 'for j = 0 -->  n
							sumpvfact = sumpvfact + pvfact

							a(j, ncols + 2) = a(j, 1) * pvfact
							sumpv = sumpv + a(j, ncols + 2)

							a(j, ncols + 3) = a(j, 2) * pvfact
							sumpvoutf = sumpvoutf + a(j, ncols + 3)

							a(j, ncols + 4) = a(j, ncols + 2) - a(j, ncols + 3)
							sumpvnet = sumpvnet + a(j, ncols + 4)
							realcnt = realcnt + a(j, 1)
							sumpvinf = sumpvinf + a(j, 2)
						Next j

						a(nrows + 1, 1) = realcnt
						a(nrows + 1, 2) = sumpvinf
						a(nrows + 1, ncols + 1) = sumpvfact
						a(nrows + 1, ncols + 2) = sumpv
						a(nrows + 1, ncols + 3) = sumpvoutf
						a(nrows + 1, ncols + 4) = sumpvnet
						If Abs(sumpvnet) <= 0.01 Or xmid = lb Or xmid = ub Then
							results.scrollTexts1.Value = CDec(xmid)
							value1 = xmid
							' Jumping to ShowResults skips the grid sizing and input lock below,
							' so those two calls run only for the present value case.
							GoTo ShowResults
						Else
							' determine which half of the interval to search in
							If sumpvnet < 0.0# Then
								ub = xmid
							Else
								lb = xmid
							End If
						End If
					Loop
			End Select
			ssSetGridSizes(output1.Problem, nfact, 0, False)
			ssAllowInput(output1.Problem, 0)
ShowResults:
			Dim Row, col As Integer
			For Row = 0 To (.RowCount - 1)
				i = Row
				' The IRR case has one extra row, so grid row 0 maps to i = -1 (the IRR line) and
				' every later row shifts down by one.
				If method = 2 Then
					i = i - 1
				End If
				If i < 0 Then
					ssRowCellForeColor(output1.Problem, Row, 0, solClranswer)
					.Item(0, Row).Value = "IRR"
					ssRowCellForeColor(output1.Problem, Row, 1, solClranswer)
					.Item(1, Row).Value = hFrmt(value1)
				Else
					If i >= nrows + 1 Then ssRowCellForeColor(output1.Problem, Row, 0, solClranswer)
					.Item(0, Row).Value = yrname(i)
					For col = 1 To (.ColumnCount - 1)
						If i >= (nrows + 1) Then
							If col < (.ColumnCount - 1) Then
								ssRowCellForeColor(output1.Problem, Row, col, solClranswer2)
							Else
								ssRowCellForeColor(output1.Problem, Row, col, solClranswer)
							End If
						End If
						' Cells holding -9876 are left blank.
						If Not a(i, col) = -9876 Then
							.Item(col, Row).Value = hFrmt(a(i, col))
						End If
					Next col
				End If
			Next Row
		End With
	End Sub

	Sub slvexpout()
		Dim Row As Integer
		Dim i As Integer
		With output1.Problem
			learn_n1 = DrawDeclIOV5.a(2, 1)
			learn_t1 = DrawDeclIOV5.a(3, 1)
			learn_xlast = DrawDeclIOV5.a(4, 1)
			learn_tlast = DrawDeclIOV5.a(5, 1)
			' Row 5 is the last-unit time when submodel is 2 and the coefficient otherwise.
			learn_coef = DrawDeclIOV5.a(5, 1)
			Dim postcoeff As Single
			Dim postimepts As Single
			Dim xlast As Single
			Dim tlast As Single
			Dim coef As Single
			xlast = learn_xlast
			If submodel = 2 Then
				' Exponent from two points, e.g. t1 = 10 at unit 1 and tlast = 8 at unit 2 gives
				' log(0.8)/log(2) = -0.322, and coefficient 2^-0.322 = 0.8. Equal unit numbers
				' make the divisor zero.
				coef = Log(learn_tlast / learn_t1) / Log(learn_xlast / learn_n1)
				postcoeff = coef * Log(2.0#)
				learn_coef = Exp(postcoeff)
				ABPOMQM5.coef = learn_coef
				DrawDeclIOV5.a(nrows + 1, 1) = learn_coef
				yrname(nrows + 1) = "Learning curve coefficient"
				postimepts = Log(learn_coef) / Log(2.0#)
				' Back out the first-unit time, e.g. coefficient 0.8, n1 = 2, t1 = 8 gives 8 / 0.8
				' = 10.
				learn_time1 = learn_t1 / learn_n1 ^ postimepts ' time for first unit
			Else
				postimepts = Log(learn_coef) / Log(2.0#)
				learn_time1 = learn_t1 / learn_n1 ^ postimepts ' time for first unit
				yrname(nrows + 1) = "Time for last unit"
				' For example first-unit time 10, xlast = 4 and exponent -0.322 gives 10 * 0.64 =
				' 6.4.
				tlast = learn_time1 * learn_xlast ^ postimepts ' theoretical time for nth unit
				DrawDeclIOV5.a(nrows + 1, 1) = tlast
			End If
			' do the cumulative flow
			ssCreate(output1.Problem, nrows + 3, 2)
			ssSetGridSizes(output1.Problem, 1.25, 0, False)
			.Columns(0).Width = CInt(.Columns(0).Width * 1.1)
			ssAllowInput(output1.Problem, 0)
			.Columns(0).Name = "Parameter"
			.Columns(1).Name = "Value"
			LearnCurveCompute()
			yrname(nrows + 2) = "Cumulative time (from unit 1)"
			a(nrows + 2, 1) = learnCUm
			yrname(nrows + 3) = "Average time (from unit 1)"
			' Dividing by the last unit number, a zero there gives an infinite or NaN average
			' rather than an error.
			a(nrows + 3, 1) = learnCUm / a(4, 1)
			For Row = 0 To (.RowCount - 1)
				' Grid rows map to a() rows 1 to nrows + 3. Row RowCount - 2 is the computed
				' answer, and the two rows after it are the cumulative and average times.
				i = Row + 1
				If i = (.RowCount - 2) Then
					ssRowCellForeColor(output1.Problem, Row, 0, solClranswer)
					ssRowCellForeColor(output1.Problem, Row, 1, solClranswer)
				End If
				If i > (.RowCount - 2) Then
					ssRowCellForeColor(output1.Problem, Row, 0, solClranswer2)
					ssRowCellForeColor(output1.Problem, Row, 1, solClranswer2)
				End If
				.Item(0, Row).Value = yrname(i)
				.Item(1, Row).Value = hFrmt(a(i, 1))
				If i = 1 Then
					.Item(0, Row).Value = exptog(submodel) ' display the description not the name
					.Item(1, Row).Value = "" ' nothing for Row1
				End If
			Next Row
		End With
	End Sub

End Module
