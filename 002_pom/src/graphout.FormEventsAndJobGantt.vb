' Draws a job-sequencing result on this form as a time chart and redraws it on Paint through
' graphsetup, with the iWasHere flag blocking nested repaints. z_jobgraphV5 sets the axis range
' from value1 and makespan, then walks the jobs in bjob order. Each job gets an outlined bar via
' hbar on the top row, labelled with its name and end time through the hCurrentX/hCurrentY/hPrint
' cursor. When minmaxtog is not 1, a second row is drawn below, where each job starts no earlier
' than its top-row end; any idle gap appears as a hatched bar. hbar converts OLE colors, picks the
' hatch pattern and calls scaleMe lazily.
Partial Public Class graphout
	Inherits System.Windows.Forms.Form

	Private Sub graphout_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
		' Starting with Win7, resizing this window during JPOM causes Form1 to
		' lose focus and to stop processing. This fixes that problem.
		If sender.WindowState = FormWindowState.Minimized Then
			sender.Hide()
		End If
		If colorBackGraphR + colorBackGraphG + colorBackGraphB > 0 Then
			Button2.Visible = True
		Else
			Button2.Visible = True
		End If
		If colorForeGraphR + colorForeGraphG + colorForeGraphB > 0 Then
			Button3.Visible = True
		Else
			Button3.Visible = True
		End If
	End Sub
	
	Private Sub graphout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Clears the repaint guard so the first Paint after loading draws the graph.
		iWasHere = False
	End Sub
	
	
	Private Sub graphout_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
		If e.Button = MouseButtons.Right Then
			' e.Location is in form client coordinates, so the menu opens where the right click
			' happened.
			ContextMenuStrip1.Show(Me, e.Location)
		End If
	End Sub
	
	Private Sub Form1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
		' when the form is refreshed we need to redraw the graph
		' A repaint while drawing, or one only under a panel (as showing the panels in graphsetup
		' causes), is not drawn again, so it doesn't get into an endless loop.
		If iWasHere Or Controls.Cast(Of Control).Any(Function(c) c.Visible And c.Bounds.Contains(e.ClipRectangle)) Then Exit Sub
		' The flag is raised before graphsetup and lowered after it, so any Paint fired while
		' drawing returns at once instead of nesting.
		iWasHere = True
		graphsetup()
		iWasHere = False
	End Sub
	'draw "rectangle"
	Private Sub hbar(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal barcolor As Long, ByVal barfill As Boolean, ByVal fillStyle As Integer)
		Dim penBar As System.Drawing.Pen
		Dim rect As Rectangle
		Dim brush As Drawing2D.HatchBrush
		' Scaling is set up on the first bar drawn rather than up front.
		If Not scaled Then scaleMe()
		
		rect = New Rectangle
		
		' The outline pen is a tenth of the x scale factor wide, or the full y scale factor when
		' yext is "WAI".
		Dim calcwidth As Object = gReScaleFactorx / 10
		If yext = "WAI" Then
			calcwidth = gReScalefactorY
		End If
		penBar = New Pen(currentPen.Color, calcwidth)
		' currentBrush is shared, so its color stays at this bar's color after the call.
		currentBrush.Color = System.Drawing.ColorTranslator.FromOle(barcolor)
		penBar.Color = System.Drawing.ColorTranslator.FromOle(barcolor)
		
		If barfill Then

			' Styles 0 to 7 each pick a hatch pattern; any other value gets a large checkerboard.
			' All hatch on the graphBackColorv5 background.
			Select Case fillStyle
				Case 0
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent05, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 1
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Horizontal, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 2
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent50, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 3
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Vertical, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 4
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DashedUpwardDiagonal, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 5
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DashedDownwardDiagonal, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 6
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Cross, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case 7
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.DiagonalCross, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
				Case Else
					brush = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.LargeCheckerBoard, System.Drawing.ColorTranslator.FromOle(barcolor), graphBackColorv5)
			End Select
			' Height uses the absolute difference, so y1 and y2 may come in either order; width is
			' x2 - x1 as given, so x2 is expected to be at least x1.
			rect = New Rectangle(CInt(x1), CInt(y1), CInt(x2 - x1), CInt(System.Math.Abs(y2 - y1)))
			gr.FillRectangle(brush, rect)
			gr.DrawRectangle(penBar, rect)
			brush.Dispose()
			penBar.Dispose()
			
		Else
			Dim xstart As Double
			Dim ystart As Double
			Dim wide As Double
			Dim height As Double
			' Rounding is half away from zero, so 2.5 becomes 3, where CInt alone would give 2.
			xstart = System.Math.Round(x1, 0, MidpointRounding.AwayFromZero)
			ystart = System.Math.Round(y1, 0, MidpointRounding.AwayFromZero)
			wide = System.Math.Round(x2 - x1, 0, MidpointRounding.AwayFromZero)
			height = System.Math.Round(abs(y2 - y1), 0, MidpointRounding.AwayFromZero)
			rect = New Rectangle(CInt(xstart), CInt(ystart), CInt(wide), CInt(height))
			gr.DrawRectangle(penBar, rect)
			penBar.Dispose()
			
		End If
	End Sub
	
	
	Private Sub z_jobgraphV5()
		Dim buffer As String
		Dim curxval As Object
		Dim height As Object
		Dim j As Integer
		Dim xbefore As Object
		Dim xxnow As Object = 0
		Dim yyhigh1 As Object
		Dim yyhightwo As Object
		Dim supple_12_26_2011 As Object
		Dim xnstart As Object
		Dim xn As Object
		Dim xnend As Object
		Dim xxnstart As Object
		Dim yxval2 As Object
		Dim yyhigh As Object
		Dim yyhighone As Object
		Dim i As Object
		Dim ncol As Object
		Dim idjob As Object
		Dim Xaxisname() As Object
		Dim bbb() As Object
		
		' A nonzero currentGraphNumber gives a 0 to 1 y range; otherwise the Gantt layout uses 0
		' to 100, with rows at 50–75 and 25–50.
		If currentGraphNumber Then 'max value may be composite makespan==total time
			ReDim Xaxisname(nrows)
			ReDim bbb(nrows)
			xxmin = 0
			' A positive value1 shifts the time axis. With value1 = 5 and makespan = 20, the axis
			' runs from 4 to 24; with value1 = 1 it runs from 0 to 20.
			If value1 > 0 Then
				xxmin = value1 - 1
			End If
			xxmax = makespan + xxmin
			yymin = 0
			yymax = 1
			For i = 1 To nrows
				Xaxisname(i) = a(i, ncol)
				bbb(i) = a(i, jFin)
			Next 
			drawaxes("Time", "", 0.3, 0)
		Else
			xxmin = 0
			If value1 > 0 Then
				xxmin = value1 - 1
			End If
			xxmax = makespan + xxmin
			yymin = 0
			yymax = 100
			grSubtitle = "Gantt Chart"
			drawaxes("Time", "", -0.2, 0)
			If (value1 > 0) Then
				print_on_axis(3, 0, 0, "Time (times displayed are at END of time period)")
			End If
		End If
		
		' select order done by user answer and draw bars. preliminary stuff
		xnstart = xxmin
		For i = 1 To nrows
			hfillstyle(1)
			idjob = bjob(i)
			' Records each job's position in the sequence back into its row of a.
			a(idjob, jOrd) = i
			xn = xnstart
			' Top-row bars sit end to end, each starting where the previous job's processing time
			' ended.
			xnstart = xnstart + a(idjob, jPtime)
			xnend = xnstart
			yyhigh = 50
			yyhighone = yyhigh + 25
			hbar(xn, yyhigh, xnend, yyhighone, solClranswer, False, 1)
			buffer = yrname(bjob(i))
			hCurrentX((xn + xnend) / 2)
			hCurrentY((yyhigh + yyhighone) / 2)
			currentPoint.X = currentPoint.X - hTextwidth(buffer) / 2
			curxval = a(idjob, jPtime)
			' Drops the last character until the name fits inside the bar, but never below one
			' character.
			Do While hTextwidth(buffer) > (1 / gReScaleFactorx) * curxval
				j = Len(buffer)
				If j <= 1 Then
					Exit Do
				End If
				buffer = leftx(buffer, j - 1)
			Loop 
			hCurrentX(xn)
			' Centers the label in the bar. With curxval = 6, gReScaleFactorx = 0.5 and a text
			' width of 4, x = xn + 0.5 × (6 − 2) = xn + 2.
			hCurrentX(xn + (0.5 * (curxval - (gReScaleFactorx * hTextwidth(buffer)))))
			hPrint(buffer)
			buffer = Str(xnend)
			height = hTextHeight("A")
			' With two columns, the end time is lifted one text height above the bar's top edge;
			' otherwise it is printed at the bar's lower edge.
			If ncols <> 2 Then
				hCurrentY(yyhigh)
			Else
				hCurrentY(yyhighone)
				currentPoint.Y = currentPoint.Y - height
			End If
			yxval2 = xnend
			If yxval2 < yyhigh1 Then
				If ncols <> 2 Then
					hCurrentY(yyhigh)
				Else
					hCurrentY(yyhighone)
				End If
			Else
				yyhigh1 = xnend
			End If
			hCurrentX(yxval2)
			currentPoint.X = currentPoint.X - hTextwidth(buffer) / 2
			hPrint(buffer)
			hCurrentX(xn)
			hCurrentY((yyhigh + yyhighone) / 2)
			
			If minmaxtog <> 1 Then
				' Row captions are printed only for the first job. After that yyhigh is reset to
				' 50 each pass and dropped to 25 here, so every second-row bar lands in the 25–50
				' band.
				If i = 1 Then
					print_on_axis(0, 0, (yyhigh + yyhighone) / 2, ycname(1))
					yyhigh = yyhigh - 25
					yyhighone = yyhigh + 25
					print_on_axis(0, 0, (yyhigh + yyhighone) / 2, ycname(2))
				Else
					yyhigh = yyhigh - 25
					yyhighone = yyhigh + 25
				End If
				' If the job finishes on the top row after the second row has gone idle, the wait
				' is shown as a hatched bar. The second row's clock then jumps to that finish
				' time.
				If xnend > supple_12_26_2011 Then
					xbefore = supple_12_26_2011
					xxnstart = xnend
					hfillstyle(5)
					hbar(xbefore, yyhigh, xxnstart, yyhighone, solClranswer, True, 1)
					buffer = Str(xxnstart)
					hCurrentY(yyhigh)
					yxval2 = xxnstart
					If yxval2 < yyhightwo Then
						hCurrentY(yyhigh)
						currentPoint.Y = currentPoint.Y + height
					Else
						yyhightwo = xxnstart
					End If
					hCurrentX(yxval2)
					currentPoint.X = currentPoint.X - hTextwidth(buffer) / 2
					' If this label would start left of the previous label's right edge, it moves
					' down one text height and the overlap tracker resets.
					If currentPoint.X < xxnow Then
						currentPoint.Y = currentPoint.Y + height
						xxnow = 0
					Else
						xxnow = currentPoint.X + hTextwidth(buffer)
					End If
					hPrint(buffer)
					xxnow = currentPoint.X + hTextwidth(buffer)
					supple_12_26_2011 = xxnstart
				End If
				hfillstyle(1)
				'Print out job nmber at end of current partial time period
				xbefore = supple_12_26_2011
				' Second-row bars take their length from column 2 of the job's row and follow
				' straight on from the second row's current end.
				supple_12_26_2011 = supple_12_26_2011 + a(idjob, 2)
				xxnstart = supple_12_26_2011
				hbar(xbefore, yyhigh, xxnstart, yyhighone, solClranswer, False, 1)
				hCurrentY((yyhigh + yyhighone) / 2)
				hCurrentX(xbefore)
				buffer = yrname(bjob(i))
				
				curxval = a(idjob, 2)
				
				Do While hTextwidth(buffer) > (1 / gReScaleFactorx) * curxval
					j = Len(buffer)
					If j <= 1 Then
						Exit Do
					End If
					buffer = leftx(buffer, j - 1)
				Loop 
				hCurrentX(xbefore + (0.5 * (curxval - (gReScaleFactorx * hTextwidth(buffer)))))
				hPrint(buffer)
				buffer = Str(xxnstart)
				hCurrentY(yyhigh)
				yxval2 = xxnstart
				If yxval2 < yyhightwo Then
					hCurrentY(yyhigh - height)
				Else
					yyhightwo = xxnstart
				End If
				hCurrentX(yxval2)
				currentPoint.X = currentPoint.X - hTextwidth(buffer) / 2
				height = hTextHeight(buffer)
				' Same overlap check as for the gap label, using the height of this end-time text.
				If currentPoint.X < xxnow Then
					currentPoint.Y = currentPoint.Y + height
					xxnow = 0
				Else
					xxnow = currentPoint.X + hTextwidth(buffer)
				End If
				hPrint(buffer)
				
			End If
		Next 
		' Finally prints the axis start value centered under x = 0.
		buffer = Str(xxmin)
		hCurrentY(yyhigh)
		hCurrentX(0)
		currentPoint.X = currentPoint.X - hTextwidth(buffer) / 2
		hPrint(buffer)
	End Sub
End Class
