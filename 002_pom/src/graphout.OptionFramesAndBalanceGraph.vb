' Chooses which option frame of the graph form's side panel to show, and for two-variable linear,
' integer, mixed and goal programs fills a column of radio buttons with the objective and
' constraint texts, a "none" choice and a result summary. setExtraFrame first hides every frame,
' then switches on yext. It reads shared state such as a, ycname, signs, nrows, minmaxtog, the
' solution flags and the arrays xxxx, variables and zvalues, and it sets the shared column indices
' xcol, ycol, signcol and rhscol. z_albgraph draws either the station-time bar chart for assembly
' line balancing or the precedence graph, depending on currentGraphNumber.
Imports System.Windows.Forms
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each frame is docked to fill Panel1 and hidden, so whichever one is switched on occupies the
    ''' whole panel; for yext values not matched below, the panel stays hidden.
    ''' </summary>
    Public Sub setExtraFrame()
        Dim label As String
        Dim sign As Integer
        Dim rb, xxrb As RadioButton
        Dim temp
        Dim ctl
        Dim j


        Panel1.Visible = False
        frameLearn.Visible = False
        frameLearn.Dock = DockStyle.Fill
        frameAxes.Visible = False
        frameAxes.Dock = DockStyle.Fill
        frameFore.Visible = False
        frameFore.Dock = DockStyle.Fill

        frame3d1.Visible = False
        frame3d1.Dock = DockStyle.Fill
        frameTrend.Visible = False
        frameTrend.Dock = DockStyle.Fill
        frameStat.Visible = False
        frameStat.Dock = DockStyle.Fill
        frameOC.Visible = False
        frameOC.Dock = DockStyle.Fill

        Select Case yext
            Case "FOR"
                ' Methods 1 and 3 get the forecast frame, method 5 the trend frame and method 6
                ' the axes frame; any other method or submodel leaves the panel hidden.
                If submodel = 1 And (method = 1 Or method = 3 Or method = 5) Then
                    Panel1.Visible = True
                    If method = 1 Or method = 3 Then
                        frameFore.Visible = True
                    Else
                        frameTrend.Visible = True
                    End If
                End If
                If submodel = 1 And (method = 6) Then
                    Panel1.Visible = True
                    frameAxes.Visible = True
                End If
            Case "LEA"
                Panel1.Visible = True
                frameLearn.Top = 0
                frameLearn.Visible = True
            Case "STA"
                If submodel = 1 Then
                    Panel1.Visible = True
                    frameStat.Visible = True
                    frameStat.Top = 0
                    CheckStatBar.Checked = True
                End If
            Case "LIN", "INT", "MIX", "GOA"
                ' temp is the left offset given to every radio button laid out below.
                temp = 5
                Panel1.Visible = True
                frame3d1.Dock = DockStyle.Fill
                Problem.Width = Panel1.Width * 0.9

                frame3d1.Visible = True

                ' Rows 0 to nend are labeled: row 0 is the objective and the rest are constraints,
                ' and MIX drops the last row, so with nrows = 3 only rows 0 to 2 are shown.
                nend = nrows
                If yext = "MIX" Then nend = nend - 1

                xcol = 1
                ycol = 2
                signcol = 3
                rhscol = 4
                ' GOA keeps its coefficients in columns 5 to 8 instead of 1 to 4.
                If yext = "GOA" Then
                    xcol = 5
                    ycol = 6
                    signcol = 7
                    rhscol = 8
                End If

                'turns off Option for constraint
                For Each ctl In Me.frame3d1.Controls
                    ctl.visible = False
                    ' The control tagged nend + 1 sits just below the last labeled row and becomes
                    ' the "none" choice; with nend = 3 it is the one tagged 4.
                    If ctl.tag = nend + 1 Then
                        xxrb = ctl
                    End If
                Next ctl
                For j = 0 To nend
                    label = ""
                    ' A zero coefficient drops its term, and a negative second coefficient is
                    ' written with "-" and its absolute value, so coefficients 3 and -2 give
                    ' "3x-2y" when the names are x and y.
                    If a(j, xcol) <> 0 Then
                        label = Trim(Str(a(j, xcol))) + ycname(xcol)
                    End If
                    If label <> "" Then
                        If a(j, ycol) < 0 Then
                            label = label + "-" + Trim(Str(-a(j, ycol))) + ycname(ycol)
                        ElseIf a(j, ycol) > 0 Then
                            label = label + "+" + Trim(Str(a(j, ycol))) + ycname(ycol)
                        End If
                    Else
                        If a(j, ycol) <> 0 Then
                            label = Trim(Str(a(j, ycol))) + ycname(ycol)
                        End If
                    End If
                    ' For constraint rows, signs(sign) supplies the relation text chosen by the
                    ' code in the sign column, followed by the right-hand side; row 0 is prefixed
                    ' "Max" when minmaxtog is 1 and "Min" otherwise.
                    If j > 0 Then
                        sign = a(j, signcol)
                        label = label + signs(sign)
                        label = label + Trim(Str(a(j, rhscol)))
                    Else
                        Dim maxmin As String
                        If minmaxtog = 1 Then
                            maxmin = "Max"
                        Else
                            maxmin = "Min"
                        End If
                        label = maxmin + " " + label
                    End If


                    ' Row j maps to one of eleven fixed buttons, so rows 0 to 10 can be shown, and
                    ' each button's Tag sets its vertical slot.
                    Select Case j
                        Case 0
                            rb = option3d10
                        Case 1
                            rb = option3d11
                        Case 2
                            rb = option3d12
                        Case 3
                            rb = option3d13
                        Case 4
                            rb = option3d14
                        Case 5
                            rb = option3d15
                        Case 6
                            rb = option3d16
                        Case 7
                            rb = option3d17
                        Case 8
                            rb = option3d18
                        Case 9
                            rb = option3d19
                        Case 10
                            rb = option3d110
                    End Select
                    rb.Text = label
                    rb.Visible = True
                    rb.Left = temp
                    rb.Width = 0.95 * frame3d1.Width
                    rb.Height = option3d10.Height
                    ' With a button Height of 20, the button tagged 2 sits at Top 25 + 2 * 20 =
                    ' 65.
                    rb.Top = 25 + rb.Tag * rb.Height
                Next j

                ' The "none" button is laid out like the rows and checked, so no constraint starts
                ' out selected.
                xxrb.Left = temp
                xxrb.Width = 0.95 * frame3d1.Width
                xxrb.Height = option3d10.Height
                xxrb.Text = "none"
                xxrb.Visible = True
                xxrb.Checked = True
                xxrb.Top = 25 + xxrb.Tag * xxrb.Height


                ' The problem box fills the rest of the panel below the "none" button.
                Problem.Top = xxrb.Top + xxrb.Height
                Problem.Height = Panel1.Height - Problem.Top

                Problem.ScrollBars = ScrollBars.None

                ' The objective button is greyed out for INT and MIX and hidden for GOA.
                If yext = "INT" Or yext = "MIX" Then
                    option3d10.Enabled = False
                End If

                If yext = "GOA" Then
                    option3d10.Visible = False
                End If
                ' The result label sits one label height below the "none" button, but moves to the
                ' top when only an unbounded or infeasible message is shown.
                Label2.Top = xxrb.Top + 1 * Label2.Height
                If sol_unbounded Then
                    Label2.Text = "Unbounded"
                    Label2.Top = 0
                Else
                    If sol_notfeasible Then
                        Label2.Text = "No feasible solution"
                        Label2.Top = 0
                    Else

                        xcol = 1
                        ycol = 2
                        If yext = "GOA" Then
                            xcol = 5
                            ycol = 6
                        End If

                        ' For INT and MIX, row 0 of variables supplies the first values printed,
                        ' and row 1 supplies the values listed in parentheses as the LP solution,
                        ' together with zvalues(1).
                        If yext = "MIX" Or yext = "INT" Then
                            xxxx(1) = variables(0, 1)
                            xxxx(2) = variables(0, 2)
                        End If


                        Label2.Text = ycname(xcol) + " = " + Str(xxxx(1)) + _
                                      vbCr + ycname(ycol) + " = " + Str(xxxx(2))

                        Label2.Text = Label2.Text + vbCr + "z = " + Str(solution_value)


                        If yext = "MIX" Or yext = "INT" Then

                            xxxx(1) = variables(1, 1)
                            xxxx(2) = variables(1, 2)
                            Label2.Text = Label2.Text + vbCr + "(LP solution = "
                            Label2.Text = Label2.Text + vbCr + ycname(xcol) + " = " + Str(xxxx(1)) + _
                                vbCr + ycname(ycol) + " = " + Str(xxxx(2))
                            Label2.Text = Label2.Text + vbCr + "z = " + Str(zvalues(1)) + ")"
                        End If
                    End If
                End If
                frame3d1.Visible = True

        End Select
    End Sub



    ''' <summary>
    ''' When currentGraphNumber is 1, this draws one bar per station whose height is the time used
    ''' there, on an axis reaching the cycle time; any other graph number draws the precedence graph
    ''' instead.
    ''' </summary>
    Private Sub z_albgraph()
        'station time graph for assembly line balancing
        Dim i As Object, begp As Object, width As Object, endp As Object, lgt As Object

        If currentGraphNumber = 1 Then

            ' Both axes are scaled by 10, so with numsta = 4 and cyctime = 6 the x range is 0 to
            ' 40 and the y range is 0 to 60.
            xScale = 10
            yScale = 10


            xxmin = 0
            xxmax = numsta * xScale
            yymin = 0
            yymax = cyctime * yScale

            drawaxes("Station", "Time ", 0.3, 0)
            hdrawstyle(0)
            hdrawwidth(1)
            hforecolor(solClranswer)
            For i = 1 To numsta
                ' Each bar is half a unit wide and centred on its station: station 2 spans 1.75 to
                ' 2.25, or 17.5 to 22.5 after scaling, and rises to time_in_station(2) * 10.
                begp = i - 0.25
                lgt = time_in_station(i)
                endp = i + 0.25
                width = 0
                begp = begp * xScale
                endp = endp * xScale
                lgt = lgt * yScale
                width = width * yScale
                hbar(begp, width, endp, lgt, solClranswer, True, 2)
            Next i
            ' The top of the y axis is labeled with the scaled cycle time.
            print_on_axis(0, 0, yymax, Str(yymax))
            LabelAxes((-numsta))
            grSubtitle = "Time used in each station"
            ' Leaving here keeps the precedence graph from being drawn over the bar chart.
            Exit Sub

        End If

        Draw_PrecGraph(0)





    End Sub


End Class
