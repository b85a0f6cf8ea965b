Imports System.Runtime.InteropServices

Public Class frmNormal

    ''' <summary>
    ''' Created once with the form; normalgraph replaces it before every drawing.
    ''' </summary>
    Dim gr As System.Drawing.Graphics = Me.CreateGraphics()
    Dim prob_right As String
    Dim prob_left As String
    Dim prob_center As String
    Dim valuel As Single
    Dim valuer As Single

    Dim xmean As Single
    Dim sd As Single
    Dim var As Single
    Dim zl As Single
    Dim zr As Single
    Dim startload As Integer
    Dim wizard_on As Object     'when used as a variant everything gets upset.
    Dim window_number As Object     'used as a variant everything gets upset
    Dim temphelp As String


    ' global variables 

    Dim currentPen As New System.Drawing.Pen(System.Drawing.Color.Black)
    Dim currentFont As New System.Drawing.Font("Arial", 8.25, System.Drawing.FontStyle.Regular)
    Dim currentBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Dim currentPoint As New System.Drawing.PointF()
    Dim StringSize As SizeF = gr.MeasureString("Hello", currentFont)
    Dim gxmin As Object
    Dim gxmax As Object
    Dim gymin As Object
    Dim gymax As Object
    Dim graphScale As Object
    Dim MeWidth As Object
    Dim Meheight As Object
    Dim grprintnow As Boolean
    Dim gScaleFactorx As Object                 '  These are the scaling factors set by hScale and used
    Dim gScaleFactorY As Object                 '  for scaling and rescaling, which I want to keep
    Dim gReScaleFactorx As Object               '  as variants
    Dim gReScalefactorY As Object
    Dim scaled As Boolean
    Dim grSubtitle As String

    Private Const SRCCOPY As Integer = 13369376

    <DllImport("gdi32.dll", EntryPoint:="BitBlt", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function BitBlt(ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Takes graph units; the transform is applied on first use after any text output.
    ''' </summary>
    Private Sub hline(ByVal x1 As Single, ByVal y1 As Single,
    ByVal x2 As Single, ByVal y2 As Single)
        ' this function is used to draw lines in the current color
        Dim currentPen2 As New System.Drawing.Pen(currentPen.Color, gReScaleFactorx)
        currentPen2.DashStyle = currentPen.DashStyle
        If Not scaled Then
            scaleMe()
        End If
        If yext = "LEA" Then
            gr.DrawLine(currentPen2, x1, y1, x2, y2)
        Else
            gr.DrawLine(currentPen2, x1, y1, x2, y2)
        End If
        currentPen2.Dispose()
    End Sub

    ''' <summary>
    ''' Lines are drawn in graph units through this transform, while text is placed in pixels with
    ''' the transform removed. The scaled flag records which state gr is in, so every helper checks
    ''' it first.
    ''' </summary>
    Private Sub scaleMe()
        '  this function scales the view of the picture to the dimensions of
        '  the window used to specify the picture.  It is called by 
        ' any of the drawing functions.
        If Not scaled Then
            ' The negative Y factor from hScale makes y grow upward. With the default prepend
            ' order the translation is applied first, so gxmin lands on the left edge and gymax on
            ' the top edge.
            gr.ScaleTransform(gScaleFactorx, gScaleFactorY)
            gr.TranslateTransform(-gxmin, -gymax)
            scaled = True
        End If
    End Sub
    Private Sub hScale()
        ' this function sets up the scale factors
        MeWidth = Me.Width
        Meheight = Me.Height
        ' Pixels per graph unit. A form 700 pixels wide with the range -350 to 350 gives a factor
        ' of 1, and x = 0 falls at pixel 350.
        gScaleFactorx = MeWidth / (gxmax - gxmin)
        gScaleFactorY = Meheight / (gymin - gymax)
        gScaleFactorx = MeWidth / (gxmax - gxmin)
        gScaleFactorY = Meheight / (gymin - gymax)
        scaleMe()
        ' Graph units per pixel. hline uses it as the pen width so that lines stay about one pixel
        ' wide after scaling.
        gReScaleFactorx = (gxmax - gxmin) / MeWidth
        gReScalefactorY = (gymin - gymax) / Me.Height
    End Sub
    Private Function hTextHeight(ByVal s As String) As Object
        ' this function returns the height (in current units) of the given string
        StringSize = gr.MeasureString(s, currentFont)
        hTextHeight = StringSize.Height
        hTextHeight = Math.Abs(hTextHeight)
    End Function
    Private Function hTextwidth(ByVal s As String) As Object
        ' this function returns the width (in current units) of the given string
        StringSize = gr.MeasureString(s, currentFont)
        hTextwidth = StringSize.Width
        hTextwidth = Math.Abs(hTextwidth)
    End Function
    Public Sub hPrint(ByVal s As String)
        ' this prints text at the given current coordinates

        If scaled Then
            unscaleMe()
        End If
        gr.DrawString(s, currentFont, currentBrush, currentPoint)
    End Sub
    Private Sub hforecolor(ByVal c As Long)

        '  this function sets the pen and brush colors using a fresh pen,
        '  so the DashStyle is back to solid

        Dim nc As Color
        Dim cds As Object
        cds = currentPen.DashStyle
        currentPen.Dispose()
        currentPen = Nothing
        ' FromOle reads the value in the byte order that RGB() produces.
        nc = ColorTranslator.FromOle(c)
        currentPen = New System.Drawing.Pen(System.Drawing.Color.Black)    ' reset it
        currentBrush.Dispose()
        currentBrush = DirectCast(System.Drawing.Brushes.Black, System.Drawing.SolidBrush)
        currentBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)    ' reset it
        currentPen.Color = nc
        currentBrush.Color = nc
    End Sub
    Private Sub unscaleMe()

        '  this function resets the graphics to the original scale, ie Microsoft's scale
        If scaled Then
            gr.ResetTransform()
            scaled = False
        End If
    End Sub
    Private Sub hCurrentY(ByVal value As Object)


        '  this function sets the y part of the currentPoint
        If scaled Then
            unscaleMe()
        End If
        ' Converts a graph y to pixels from the top. With a height of 400 and the range -30 to
        ' 170, y = 0 lands at 400 * 170 / 200 = 340.
        currentPoint.Y = Meheight * (gymax - value) / (gymax - gymin)

    End Sub
    Private Sub command10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles command10.Click, Command11.Click, command14.Click, command12.Click, command13.Click
        Dim Index As Double
        ' The last character of the button name selects the action: command10 gives 0 (compute),
        ' Command11 1 (exit), command12 2 (help), command13 3 (table) and command14 4 (print).
        Index = Val(rightx(sender.name, 1))
        Command1(Index)
        ssColumnBackColor(nTable32, 0, RGB(224, 224, 224))
        nTable32.Visible = False

        Select Case LCase(sender.name)
            Case "command13"
                If command13.Text = "&Data Entry" Then
                    nTable32.Visible = True
                End If
        End Select
    End Sub

    Private Sub Command1(ByVal Index As Integer)

        Dim temphelp As String
        Dim tempk As Object
        Dim k As Object
        Dim i As Object
        Select Case wizard_on
            Case False
                Label2.Visible = False
                Select Case Index
                    Case 1 ' exit
                        PanelParameters.Visible = False
                        uncompute()
                        Me.Hide()
                    Case 2  ' help
                        temphelp = appPath & "\pomqmv5.chm"
                        System.Windows.Forms.Help.ShowHelp(Me, temphelp, HelpNavigator.TopicId, "1490")
                    Case 4   'print
                        MsgBox("Print has not been implemented yet")
                    Case 0  ' compute
                        gr.Clear(System.Drawing.Color.Bisque)
                        uncompute()
                    Case 3  ' data table
                        If command13.Text = "&Table" Then
                            command13.Text = "&Data Entry"
                            command10.Text = "Compute"
                            nTable32.RowCount = 40
                            nTable32.ColumnCount = 11
                            nTable32.Dock = DockStyle.Fill
                            ' this dockstyle.fill  hides the buttons, without it the buttons show,  with the buttons
                            ' you often have to scroll to see all the columns.
                            For k = 0 To 39
                                nTable32(0, k).Value = k * 0.1
                                For i = 0 To 9
                                    ' Row k is z = k / 10 and column i adds i / 100, so k = 12 and
                                    ' i = 3 give index 5230, which is z = 1.23.
                                    tempk = 4000 + (k * 100) + (i * 10)
                                    Try
                                        nTable32.Item(i + 1, k).value = NormalCumtab2(tempk)
                                    Catch
                                        ' to get around errors with space limitations when making column widths wide
                                    End Try
                                Next i
                            Next k

                            nTable32.Visible = True
                            PanelParameters.Visible = False
                            command10.Enabled = False
                            command14.Enabled = True
                        Else
                            command13.Text = "&Table"
                            nTable32.Visible = False
                            PanelParameters.Visible = True
                            command10.Enabled = True
                            command14.Enabled = False
                        End If

                End Select
            Case True
                Select Case Index
                    Case 0  ' back
                        ' window_number counts wizard pages from 1, and page 1 has no Back.
                        window_number = window_number - 1
                        If window_number = 1 Then
                            command10.Enabled = False
                        End If
                    Case 3 ' next
                        ' check to make sure that you entered a valid value(>0) for the standard deviation before
                        ' proceeding to the next screen
                        If window_number = 2 Then
                            If spread0.Checked Then
                                sd = Val(text11.Text)
                                ' Val gives 0 for text that is not a number, so such text is
                                ' rejected here as well.
                                If sd <= 0 Then
                                    MsgBox("The standard deviation must be strictly greater than 0")
                                    Exit Sub
                                End If
                                text12.Text = Str(sd * sd)     '=var
                            Else
                                var = Val(text12.Text)
                                If var <= 0 Then
                                    MsgBox("The variance must be strictly greater than 0")
                                    Exit Sub
                                End If
                                sd = sqr(var)
                                text11.Text = Str(sd)
                            End If
                        End If
                        window_number = window_number + 1
                        command10.Enabled = True
                    Case 4 ' no action
                    Case 2 'end the wizard without computing
                        window_number = 6
                    Case 1   '  Exit from the pop up window
                        PanelParameters.Visible = False
                        uncompute()
                        Me.Hide()
                        Exit Sub
                End Select
                change_display()
        End Select
    End Sub

    Private Sub change_display()

        frame3d11.Visible = False
        frame3d12.Visible = False
        frame3d13.Visible = False
        frame3d14.Visible = False
        frame3d15.Visible = False
        Dim s As String
        Select Case window_number
            Case 1
                command10.Text = "<- &Back"
                command10.Enabled = False
                command13.Text = "&Next ->"
                command12.Text = "&End"
                Label5.Visible = True
                s = "There are two manners in which the calculations can be performed."
                s = s & Chr(13) & Chr(13) & "1. You can specify a percentage and have the program compute the cutoff points. For example you can compute a 95% confidence interval or find the value that yields 1% in the tail."
                s = s & Chr(13) & Chr(13) & " 2. Given cutoff points you can find the probability to the left or right or between the points. For example, find the probability between 10 and 15 for a distribution with a mean of 16 and a standard deviation of 3"
                Label5.Top = 100
                Label5.Left = frame3d11.Left + frame3d11.Width + 100
                Label5.Width = PanelParameters.Width - Label5.Left - 100
                frame3d11.Visible = True

            Case 2
                s = "Enter the mean." & Chr(13) & Chr(13) & " In addition you must enter either the standard deviation or the variance (but not both)."
                Label5.Top = 100
                Label5.Left = 100
                Label5.Width = frame3d12.Left - 100
                frame3d12.Visible = True

            Case 3
                s = "Calculations can be based on either one tail or two tail."
                Label5.Top = 100
                Label5.Left = 100
                frame3d13.Visible = True

            Case 4
                If Compute1.Checked Then
                    If Tail2.Checked Then
                        s = "Enter the desired probability (say, p) for the middle. The program will place the probability (1-p)/2 in each tail."
                    Else
                        s = "Enter the desired probability for the tail."
                    End If
                    frame3d15.Visible = True
                    frame3d15.Enabled = True
                    Label5.Top = 100
                    Label5.Left = 100
                Else
                    If Tail2.Checked Then
                        s = "Enter the two cutoff values. The program will compute the probability on the left, in the middle and on the right."
                    Else
                        s = "Enter the cutoff value. The program will compute the probability on the left of the cutoff value and on the right of this value."
                    End If
                    frame3d14.Visible = True
                    frame3d14.Enabled = True
                    s = s & vbCr & "(Mean =" & Str(xmean) & ")"
                    Label5.Top = 100
                    Label5.Left = 100
                End If

            ' Pages 5 and 6 both leave the wizard; only page 5 runs the computation.
            Case 5, 6
                wizard_on = False
                command10.Enabled = True
                Command11.Enabled = True
                command12.Enabled = True
                command13.Enabled = True
                command10.Text = "&Compute"
                command13.Text = "&Table"
                command12.Text = "&Help"
                Label5.Visible = False
                frame3d11.Visible = True
                frame3d12.Visible = True
                frame3d13.Visible = True
                frame3d14.Visible = True
                frame3d15.Visible = True
                If window_number = 5 Then
                    compute_pushed()
                End If
        End Select
        Label5.Text = s
    End Sub


    Private Sub compute_pushed()
        ' this section is performed when the user pushes the compute button
        PanelParameters.Visible = False
        frame3d14.Enabled = True
        frame3d15.Enabled = True
        compute_answer()
        Label5.Text = "Press the Edit Data button to enter new data."
        Label5.Visible = True
        command14.Enabled = True
    End Sub

    Private Sub picture1height()

        'this section resizes the picture to be in proportion to the size of the window.

        'note that this is called when entering this module, before there is an active window
        'the program bombs at this line if you do not check whether or not the window is minimized.
        Dim tempheight As Integer
        If Not Me.WindowState = FormWindowState.Minimized Then
            tempheight = Me.Height - instruction_panel.Top - instruction_panel.Height
            ' The graph is redrawn only while results are shown; "&Compute" means the input panel
            ' is up.
            If command10.Text = "&Compute" Then
                Exit Sub
            Else
                normalgraph()
            End If
        End If
    End Sub

    Private Sub compute_answer()
        changeMaxDecimal((2))
        Label5.Text = "Computing"
        xmean = Val(text10.Text)
        Normal_mean = xmean
        command10.Text = "&Edit data"
        PanelParameters.Enabled = False
        ' The sentinel 2E+30 marks a side with no cutoff. normalgraph compares each z against zl
        ' and zr to choose the shading and skips labels outside 3.1, so that side is left unshaded
        ' and unlabelled.
        zl = -2.0E+30 ' all values less than this are considered infinity
        valuel = zl
        zr = 2.0E+30
        ' this is for the sake of the graph. the values are in variables sd, xmean, zl, zr
        valuer = zr
        xmean = Val(text10.Text)

        If spread0.Checked Then
            sd = Val(text11.Text)
            If sd <= 0 Then
                MsgBox("The standard deviation must be strictly greater than 0")
                uncompute()
                Exit Sub
            End If
            ' Writing text12 raises text12_TextChanged, which checks spread1. Writing text11 below
            ' checks spread0 in the same way.
            text12.Text = Str(sd * sd)     '=var
        Else
            var = Val(text12.Text)
            If var <= 0 Then
                MsgBox("The variance must be strictly greater than 0")
                uncompute()
                Exit Sub
            End If
            sd = sqr(var)
            text11.Text = Str(sd)
        End If
        Normal_stddev = sd
        prob_center = ""
        If Compute0.Checked Then

            'Given a value, calculate the probabilities  off to the left and  off to the right
            Dim j As Integer
            Dim i, prob As Object
            Dim x, y, yl, yr, pl, pr As Object
            If tail1.Checked Then
                y = Val(text14.Text)
                If y > xmean Then
                    yr = Val(text14.Text)
                    valuer = yr
                    x = (yr - xmean) / sd
                    zr = x
                    ' Maps a z score to a table index as 4000 + 1000 z, so 0 to 8000 covers z from
                    ' -4 to 4. For example, mean 16, sd 2 and cutoff 19 give z = 1.5 and index
                    ' 5500. Outside that range the probability is taken as 0 or 1.
                    i = (1000 * x) + 4000
                    If i < 0 Then
                        prob = 0
                    ElseIf i > 8000 Then
                        prob = 1
                    Else
                        ' Assigning to the Integer rounds to the nearest table entry.
                        j = i
                        prob = NormalCumtab2(j)
                    End If
                    ' With one cutoff right of the mean only the right tail and the centre get
                    ' labels; an empty prob_left suppresses nothing, since the left label depends
                    ' on zl.
                    prob_right = probform(1 - prob)
                    prob_left = ""
                    prob_center = probform(prob)
                Else
                    yl = Val(text14.Text)
                    valuel = yl
                    x = (yl - xmean) / sd
                    zl = x
                    i = (1000 * x) + 4000
                    If i < 0 Then
                        prob = 0
                    ElseIf i > 8000 Then
                        prob = 1
                    Else
                        j = i
                        prob = NormalCumtab2(j)
                    End If
                    prob_right = ""
                    prob_left = probform(prob)
                    prob_center = probform(1 - prob)

                End If
            Else    'two tails
                yl = Val(Text13.Text)
                yr = Val(text14.Text)
                If yl > yr Then
                    ' After the swap yl is the smaller cutoff, so zl <= zr, which the shading in
                    ' normalgraph relies on.
                    MsgBox("Left cutoff is less than right cutoff. They will be switched.")
                    yl = Val(text14.Text)
                    yr = Val(Text13.Text)
                End If

                valuel = yl
                x = (yl - xmean) / sd
                zl = x
                ' Same mapping as the one tailed case, with the 4000 offset added after the range
                ' check.
                i = 1000 * x
                If i < -4000 Then
                    prob = 0
                ElseIf i > 4000 Then
                    prob = 1
                Else
                    j = i
                    prob = NormalCumtab2(j + 4000)
                End If

                pl = prob
                prob_left = probform(prob)

                valuer = yr
                x = (yr - xmean) / sd
                zr = x
                i = 1000 * x
                If i < -4000 Then
                    prob = 0
                ElseIf i > 4000 Then
                    prob = 1
                Else
                    j = i
                    prob = NormalCumtab2(j + 4000)
                End If
                pr = 1 - prob
                prob_right = probform(pr)
                ' The centre probability is whatever the two tails leave.
                prob_center = probform(1 - pr - pl)


            End If  '  tail = 1

        Else   '  compute1


            'Given a probability calculate the cutoff point in the left and or right tails.

            Dim pr As Object
            Dim x As Object
            Dim templ As Object
            Dim i As Integer
            Dim prob As Object
            prob = hScroll1.Value
            If tail1.Checked Then
                pr = prob
                i = 1
                ' Linear search for the first table entry at or above the tail probability. It
                ' starts at index 1 so that i - 1 below stays in range. Each index step is 0.001
                ' in z, and index 4000 is z = 0.
                Do While NormalCumtab2(i) < pr
                    i = i + 1
                Loop
                ' i is the first table entry whose cumulative probability is not below p.
                ' Next, interpolate between this entry and the previous one.

                templ = (i - 4000) / 1000.0#

                ' Linear interpolation between the two bracketing entries. With 0.94 at i - 1,
                ' 0.96 at i and p = 0.95, x is 0.5 and templ is (i - 4001) / 1000 + 0.0005.
                x = (pr - NormalCumtab2(i - 1)) / (NormalCumtab2(i) - NormalCumtab2(i - 1))
                templ = (i - 1 - 4000) / 1000.0# + x * 0.001
                ' that is the x value in units of sd from the mean,
                ' the "z" score
                ' note that xmean +/- sd*templ
                valuer = xmean - sd * templ
                zr = templ
                ' valuer is the X that goes with the cutoff
                ' note that xmean +/- sd*templ
                valuer = xmean + sd * templ
                zr = templ
                prob_right = probform(1 - prob)
                prob_left = probform(prob)
                ' A negative z puts the cutoff left of the mean, so it becomes the left cutoff and
                ' the right side gets the 2E+30 sentinel. normalgraph then shades the left tail
                ' instead of the right one.
                If zr < 0 Then
                    zl = templ
                    zr = 2.0E+30
                    valuel = valuer ' because they count from the other end
                    valuer = 2.0E+30
                End If

                ' The centre label gets whichever side is larger.
                If pr > 0.5 Then
                    prob_center = probform(prob)
                Else
                    prob_center = probform(1 - prob)
                End If

            Else  ' two tails

                ' Each tail gets half of what is left outside the centre, so a centre of 0.95
                ' gives 0.025 per tail. i + 4000 is the table index, so the search starts at index
                ' 1.
                pr = (1 - prob) / 2
                i = -3999
                Do While NormalCumtab2(i + 4000) < pr
                    i = i + 1
                Loop
                templ = (i + 4000) / 1000.0#
                ' This path does not interpolate, so the cutoff is exact only to 0.001 in z. templ
                ' is at most about zero, so valuel is the lower cutoff and valuer is its mirror
                ' about the mean.
                templ = i / 1000.0#
                ' xmean +/- sd*templ
                valuel = xmean + sd * templ
                valuer = xmean - sd * templ
                zl = templ
                zr = -templ
                ' valuel is the X that goes with the left cutoff
                ' note that xmean +/- sd*templ
                valuel = xmean + sd * templ
                valuer = xmean - sd * templ
                zl = templ
                ' zr is the z-score on the right side of the hill
                zr = -templ
                ' zl is the z-score on the left side of the hill.
                zl = templ
                prob_left = probform((1 - prob) / 2)
                prob_right = prob_left
                prob_center = probform(prob)

            End If  ' if tail 1
        End If '  if compute 0
        Call normalgraph()
    End Sub
    Private Sub normalgraph()
        PanelParameters.Visible = False
        nTable32.Visible = False
        Dim gridsize As Object
        gr.Dispose()
        gr = Nothing    ' this might help eliminate the problems associated with the scroll bars
        ' The new Graphics has no transform, so scaled must be False here. The previous graph ends
        ' with hPrint, which clears it. Anything drawn through CreateGraphics is lost when the
        ' form repaints, so its Paint handler calls this again.
        gr = Me.CreateGraphics()
        gr.Clear(System.Drawing.Color.Bisque)

        graphScale = 100  '  this is used to set the size of the window of the transformed graph,
        ' is not the full range, rather it is the window of the range.
        hDrawStyle(0)
        ' The window spans -3.5 to 3.5 in z horizontally and -0.3 to 1.7 vertically, both times
        ' graphScale.
        gxmax = 3.5 * graphScale
        gxmin = -3.5 * graphScale
        gymax = 1.7 * graphScale
        gymin = -0.3 * graphScale
        hScale()
        grprintnow = False

        gridsize = 5
        hTextwidth("A")

        Dim templ As Object
        Dim tempIncr As Integer
        Dim tempEnd As Integer
        Dim tempI As Integer
        Dim tempLimit As Integer
        Dim s As String
        ' Setting the graphScale has to do with the size of the graph, not the range.  Setting it to 1000 (if you
        ' want to) blows the heck out of the graph, but the number ranges get tiny.  So you have to do compensatory
        ' calculations in mean sd but not z and left/right prob.

        tempIncr = gridsize
        tempEnd = 300 * 10 - 1
        tempLimit = -3000
        ' Draws z from -3 to 3 in steps of 0.005. Each short line runs from the axis at tempI up
        ' to the curve height one step to the right, and these dense lines fill the area under the
        ' curve. x is z times 100 graph units, and y is 100 times the table height.
        For tempI = tempLimit To tempEnd Step tempIncr
            ' Red outside the cutoffs and green between them. A side holding a 2E+30 sentinel gets
            ' no red.
            If tempI / 1000.0# < zl Then
                hforecolor(RGB(255, 153, 153))
            ElseIf tempI / 1000.0# > zr Then
                hforecolor(RGB(255, 153, 153))
            Else   ' Compute
                hforecolor(RGB(153, 255, 153))
            End If


            hline(tempI / 10.0#, 0, (tempI + gridsize) / 10.0#, 100 * NormalHgt2(4000 + tempI + gridsize))
        Next tempI

        hforecolor(0)
        hline(-3.5 * graphScale, 0 * graphScale, 3.5 * graphScale, 0 * graphScale)
        ' hforecolor makes a new solid pen, so the dotted style must be set after the colour.
        ' Reversing these two calls gives a solid mean line.
        hDrawStyle(2)
        hline(0, 0, 0, 1 * graphScale)
        Dim sh As Object
        Dim sw As Object

        s = Str(xmean)
        sw = hTextwidth(s)
        sh = hTextHeight(s)
        hCurrentY(0)
        hCurrentX(-sw / 2)
        ' xmean
        hPrint(hFrmt(xmean))

        ' Cutoffs are labelled only within 3.1 of the mean in z, inside the plotted range, so the
        ' sentinel values never pass.
        If zl > -3.1 And zl < 3.1 Then

            s = Format(valuel, "####.####")
            sw = hTextwidth(s)
            hCurrentY(0)
            hCurrentX(zl * graphScale)
            currentPoint.X = currentPoint.X - sw / 2
            hPrint(s)

            s = prob_left
            hCurrentY(graphScale * NormalHgt2(4000 + zl * 1000))    'set center
            ' Lifts the probability label three text heights above the curve at the cutoff.
            currentPoint.Y = currentPoint.Y - 3 * sh
            sw = hTextwidth(s)
            hCurrentX(zl * graphScale)
            currentPoint.X = currentPoint.X - sw
            hPrint(s)

        End If

        If zr > -3.1 And zr < 3.1 Then

            sh = hTextHeight("Q")
            s = Format(valuer, "####.####")
            sw = hTextwidth(s)
            hCurrentY(0)
            hCurrentX(zr * graphScale)
            currentPoint.X = currentPoint.X - sw / 2
            hPrint(s)

            s = prob_right
            hCurrentY(graphScale * NormalHgt2(4000 + zr * 1000))    'set center
            currentPoint.Y = currentPoint.Y - 3 * sh
            sw = hTextwidth(s)
            hCurrentX(zr * graphScale)
            hPrint(s)

        End If

        If prob_center <> "" Then
            s = prob_center
            hCurrentY(0.5 * graphScale)    'set center
            sw = hTextwidth(s)
            If zl < -3.1 And zr < 3.1 Then
                hCurrentX((-3 + zr) * graphScale / 2)
                currentPoint.X = currentPoint.X - sw / 2
            ElseIf zr > 3.1 And zl > -3.1 Then
                hCurrentX((3 + zl) * graphScale / 2)
                currentPoint.X = currentPoint.X - sw / 2
            ElseIf zl > -3.1 And zr < 3.1 Then
                hCurrentX((zl + zr) * graphScale / 2)
                currentPoint.X = currentPoint.X - sw / 2
            End If
            hPrint(s)
        End If

        s = "Given: Mean =" & hFrmt(xmean)
        On Error Resume Next
        s = s & ": Standard deviation = " & hFrmt(sd) & ": (Variance =" & hFrmt(sd * sd) & ")"
        grSubtitle = s
        Label2.Text = s
        Label2.Visible = True

    End Sub


    Private Sub uncompute()
        If PanelParameters.Visible = False Then    '  main parameter panel
            PanelParameters.Visible = True
            PanelParameters.Enabled = True
            command10.Text = "&Compute"
            If Compute1.Checked Then
                frame3d14.Enabled = False
            Else
                frame3d15.Enabled = False
            End If
            command14.Enabled = False
        Else
            ' When the parameters are already showing this computes instead, so the Compute button
            ' alternates between computing and editing.
            compute_pushed()
        End If

    End Sub
    Private Sub hCurrentX(ByVal value As Object)

        '  this function sets the x part of the currentPoint
        If scaled Then
            unscaleMe()
        End If
        currentPoint.X = (value - gxmin) * gScaleFactorx
        currentPoint.X = MeWidth * (value - gxmin) / (gxmax - gxmin)
    End Sub


    Private Sub hDrawStyle(ByVal index As Object)

        '  this function sets current spacing formats for the pen attached
        '  to the drawing surface


        Dim tempStyle As Object
        Dim tempWidth As Object
        tempStyle = currentPen.Color
        tempWidth = currentPen.Width
        currentPen.Dispose()
        currentPen = New System.Drawing.Pen(System.Drawing.Color.Green)    ' reset it
        currentPen.Width = 1
        currentPen.Color = tempStyle
        If index = 0 Then
            ' Index 0 is DashStyle.Solid; any other index gives a dotted line.
            currentPen.DashStyle = index
        Else
            currentPen.DashStyle = Drawing2D.DashStyle.Dot
        End If
    End Sub

    Private Sub frmNormal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Only a positive stored mean is copied back. Zero or negative leaves the box as it is.
        If CDbl(Str(Normal_mean)) > 0 Then
            text10.Text = Str(Normal_mean)
        End If
        If normal_stddev > 0 Then
            text11.Text = Str(normal_stddev)
        End If
        If spread0.Checked Then
            text12.Text = Str((Val(text11.Text) * Val(text11.Text)))
        ElseIf spread1.Checked Then
            text11.Text = Str(sqr(Val(text12.Text)))
        End If
    End Sub


    Private Sub frmNormal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick


        Me.ContextMenuStrip1.Show(sender.location)
    End Sub

    Private Sub frmNormal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim tp1 As Object
        Dim k As Object
        Dim s2 As String
        Dim s1 As String
        Dim s As String
        Dim p As Object


        frame3d14.Visible = False
        computeNormaldist()
        ssCreate(nTable32, 40, 11)
        nTable32.Columns(0).HeaderText = "  "
        ' Headers .00 to .09 match the hundredths added by column i when the table is filled.
        For k = 1 To 10
            nTable32.Columns.Item(k).headertext = ".0" & Trim(Str(k - 1))
        Next k

        'display a message describing how to get instructions
        Label5.Text = "Click on the happy face for step by step instructions."
        startload = -1
        picture1height()

        ' this line allows you to place the window in the center of the screen
        Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
        Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2

        If command13.Text = "&Table" Then
            nTable32.Visible = False
        End If

        If Normal_mean > 0 Then
            text10.Text = Str(Normal_mean)
        End If

        If normal_stddev > 0 Then
            text11.Text = Str(normal_stddev)
        End If
        ' On load the variance is always rebuilt from the standard deviation box.
        text12.Text = Str((Val(text11.Text) * Val(text11.Text)))
        Command11.Text = "&Close"

        Label5.Text = "Select the type of problem; enter the mean and standard deviation; select the number of tails. Enter either the cutoff(s) or the probability in the center for 2-tailed problems or the probability to the LEFT of the cutoff for one tailed problems"
        s1 = ""
        If s1 = "" Then

            Exit Sub
        End If
        tp1 = Len(s1)
        p = InStr(s1, ",")
        If p = 0 Then
            text10.Text = Str(Val(s1))
        Else
            s = leftx(s1, p)
            s2 = rightx(s1, tp1 - p - 1)
            text10.Text = Str(Val(s))
            text11.Text = Str(Val(s2))
        End If
    End Sub


    Private Sub text10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles text10.TextChanged

        ' Keeps xmean current for the wizard page 4 message, which shows the mean.
        xmean = Val(sender.Text)
    End Sub

    Private Sub Compute0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Compute0.Click
        '  These two code sections display or undisplay all the ui until the compute button is pushed
        '   this section displays the options if you click the probability given values option
        frame3d15.Enabled = False
        If Not wizard_on Then
            frame3d14.Enabled = True
        End If
        hScroll1.Enabled = False
        label12.Enabled = True
        Text13.Enabled = True
        text14.Enabled = True
        frame3d13.Text = "Number of cutoffs"
        tail1.Text = "1 cutoff"
        Tail2.Text = "2 cutoffs"
    End Sub

    Private Sub Compute1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Compute1.Click
        ' this section displays the options if you click the values given
        ' probability option from the calculator ui and you are not in the pop up window.
        If Not wizard_on Then
            frame3d15.Enabled = True
        End If
        frame3d14.Enabled = False
        hScroll1.Enabled = True
        label12.Enabled = False
        Text13.Enabled = False
        text14.Enabled = False
        frame3d13.Text = "Tail"
        tail1.Text = "One-tailed"
        Tail2.Text = "Two-tailed"
    End Sub

    Private Sub instruction_panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles instruction_panel.Paint, Me.Paint
        ' The graph is drawn on the form only, so a repaint of the form draws it again.
        If sender Is Me And command10.Text = "&Edit data" Then normalgraph()
    End Sub

    Private Sub tail1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tail1.CheckedChanged
        label11.Visible = False
        Text13.Visible = False
        label12.Visible = True
        label12.Text = "Cutoff"
        frame3d15.Text = "Cumulative probability to the LEFT of the cutoff"
    End Sub

    Private Sub Tail2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tail2.CheckedChanged
        label11.Visible = True
        Text13.Visible = True
        label12.Text = "Right"
        frame3d15.Text = "Probability between the tails"
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveAsBMP.Click
        Dim bm As Bitmap = GetFormImage()
        SaveFileDialog1.Filter = "bmp|*.bmp"
        If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
            Dim path As String = SaveFileDialog1.FileName
            bm.Save(path, System.Drawing.Imaging.ImageFormat.Bmp)
        End If
        bm.Dispose()
    End Sub

    Private Function GetFormImage() As Bitmap
        ' The menu is closed and the graph drawn again first, so neither the menu nor a blank is taken.
        ContextMenuStrip1.Close()
        Refresh()
        Application.DoEvents()
        Dim g As Graphics = Me.CreateGraphics
        Dim bm As Bitmap = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, g)
        Dim gctobm As Graphics = Graphics.FromImage(bm)
        Dim hDCCutFromScreen As System.IntPtr = gctobm.GetHdc()
        Dim hDcScrap As System.IntPtr = g.GetHdc()
        ' Copies the client area as it is on screen, because the graph exists only there and not
        ' in any bitmap. Whatever covers the form at that moment ends up in the image.
        Dim IOcopysuccess As Boolean = BitBlt(hDCCutFromScreen, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, hDcScrap, 0, 0, SRCCOPY)
        ' Both device contexts must be released before the bitmap is used or either Graphics is
        ' drawn on again.
        g.ReleaseHdc(hDcScrap)
        gctobm.ReleaseHdc(hDCCutFromScreen)
        gctobm.Dispose()
        g.Dispose()


        Return bm
    End Function

    Private Sub CopyImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyTSM.Click
        Dim bm As Bitmap = GetFormImage()
        Clipboard.SetDataObject(bm)
    End Sub

    Dim printImage As Bitmap
    Private Sub PrintImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintTSM.Click
        ' Taken before the preview lies over the window; Mono's own preview does not print.
        printImage = GetFormImage()
        Dim PrintPreviewDialog1 As New EnhancedPrintPreviewDialog
        'Set the size, in pixels, of the dialog box in which the preview is shown.
        PrintPreviewDialog1.Width = 900
        PrintPreviewDialog1.Height = 700

        'Assign PrintDocument object to provide the data for the preview.
        PrintPreviewDialog1.Document = PrintDocument1

        'Call the ShowDialog method. This will trigger the document's
        'PrintPage event.
        PrintPreviewDialog1.ShowDialog()
        printImage.Dispose()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim X As Integer
        Dim Y As Integer
        Dim Width As Integer = Me.ClientSize.Width
        Dim Height As Integer = Me.ClientSize.Height
        Dim Ps As Drawing.Printing.PaperSize = Me.PrintDocument1.DefaultPageSettings.PaperSize
        ' Centres the picture on the paper when it is smaller; otherwise it starts at the corner.
        If Width < Ps.Width Then
            X = Convert.ToInt32(((Ps.Width - Width) / 2))
        Else
            X = 0
        End If
        If Height < Ps.Height Then
            Y = Convert.ToInt32(((Ps.Height - Height) / 2))
        Else
            Y = 0
        End If
        Dim rect1 As Rectangle = New Rectangle(X, Y, Width, Height)

        e.Graphics.DrawImage(printImage, rect1)
    End Sub

    Private Sub frmNormal_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If e.Button = MouseButtons.Right Then
            ' Me.Location is the form's top left corner in screen coordinates, so the menu opens
            ' there rather than at the mouse.
            ContextMenuStrip1.Show(Me.Location)
        End If
    End Sub

    Private Sub text12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles text12.TextChanged
        spread1.Checked = True
    End Sub

    Private Sub text11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles text11.TextChanged
        spread0.Checked = True
    End Sub

    Private Sub Compute1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Compute1.CheckedChanged
        frame3d14.Visible = False
        frame3d15.Visible = True
    End Sub

    Private Sub Compute0_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Compute0.CheckedChanged
        frame3d14.Visible = True
        frame3d15.Visible = False
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button99.Click, Button95.Click, Button90.Click, Button10.Click, Button05.Click, Button01.Click

        ' "Button95" gives "95", so the value becomes 0.95, and "Button01" gives 0.01.
        hScroll1.Value = (Val(rightx(sender.name, 2) / 100)) ' the last two characters of the button name are the percentage
    End Sub
End Class
