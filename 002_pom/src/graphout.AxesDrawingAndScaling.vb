' Sets up the mapping from graph units to pixels, then draws the axes and places the titles and
' axis labels on the form's drawing surface. drawaxes works out the plotted range from the data
' limits and a margin factor, divides it by the zoom, and calls hScale, which derives the scale
' factors and applies them through scaleMe. Axis lines go through hline, which transforms the
' endpoints with the current matrix and then draws in pixels. Labels go through print_on_axis,
' which first removes the transform with unscaleMe. The scaled flag stops scaleMe and unscaleMe
' from stacking or repeating transforms.
Option Strict Off
Option Explicit On

Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lowest data x value; drawaxes uses it to start the axes and print_on_axis uses it to place
    ''' labels.
    ''' </summary>
    Dim xxmin As Object
    Dim yymin As Object
    ''' <summary>
    ''' Pixels per graph unit, set by hScale. The y factor is negative, so larger y values are drawn
    ''' higher on the form.
    ''' </summary>
    Dim gScaleFactorx, gScaleFactorY As Object
    ''' <summary>
    ''' Graph units per pixel on y, the reciprocal of gScaleFactorY, so it is also negative.
    ''' </summary>
    Dim gReScalefactorY As Object
    ''' <summary>
    ''' Right edge of the last x tick label. It is compared against the next label's left edge so
    ''' that overlapping labels can be staggered.
    ''' </summary>
    Dim previous As Object

    Private Sub print_on_axis(ByVal paxis_type As Integer, ByVal x As Single, ByVal Y As Single, ByVal mystr As String)
        Dim MyHeight As Object
        Dim subheight As Object
        Dim mywidth As Object
        Dim oldwidth As Object
        Dim fsize, fs As Object
        Dim oldsize As Object
        Dim oldcolor As Object

        ' Labels are positioned with the world transform removed; the sizes below are measured in
        ' that state.
        unscaleMe()
        MyHeight = hTextHeight(mystr)
        mywidth = hTextwidth(mystr)
        Dim dw As Object = gReScaleFactorx

        ' paxis_type picks the label kind: 0 for tick and bar labels, 1 for the title and
        ' subtitle, 2 for the y-axis name, 3 for the x-axis name, 4 for z-axis labels. Types 5 and
        ' above draw nothing.
        Select Case paxis_type
            Case 0  'messages located in drawing area
                ' When x is 0, the label sits left of the y axis, ends at x = 0 and is centred
                ' vertically on Y.
                If x = 0 Then
                    hCurrentY(Y)
                    currentPoint.Y = currentPoint.Y - (MyHeight / 2)
                    If Y = gymax Then hCurrentY(Y)
                    hCurrentX(0)
                    currentPoint.X = currentPoint.X - mywidth
                    hPrint(mystr)
                ElseIf x > 0 And Y = 0 Then
                    hCurrentX(x)
                    currentPoint.X = currentPoint.X - (mywidth / 2)
                    If gymin <= 0 Then
                        hCurrentY(0)
                    Else
                        hCurrentY(gymin)
                    End If
                    ' Use the label as a stepper to avoid a clash with the y-axis '
                    ' label and the final IAT label on a scatter plot.          '
                    If currentPoint.X < previous Then
                        ' The label starts before the previous one ends, so it drops one text
                        ' height. For example, previous = 120 and a left edge of 110 moves the
                        ' label down. Resetting previous to 0 puts the next label back on the
                        ' normal row.
                        currentPoint.Y = currentPoint.Y + MyHeight
                        previous = 0
                    Else
                        previous = currentPoint.X + hTextwidth(mystr)
                    End If
                    ' Kendall Job Shop x axis labeling logic '
                    If yext = "FOR" And submodel = 1 And method = 6 Then
                        hCurrentX(xxmin - mywidth)
                        ' In this mode, labels are printed only for x inside the data range. Each
                        ' is right-aligned at x and lifted one text height above yymin.
                        If x >= xxmin And x <= xxmax Then
                            hCurrentX(x)

                            currentPoint.X = currentPoint.X - mywidth
                            hCurrentY(yymin)
                            currentPoint.Y = currentPoint.Y - MyHeight
                            hPrint(mystr)
                        End If
                    Else
                        hPrint(mystr)
                    End If
                ElseIf x > 0 And Y = 999 Then
                    hCurrentX(x - (mywidth / 2))
                    hCurrentY(-MyHeight)
                    hPrint(mystr)
                ElseIf x = gxmax Then
                    hCurrentY(Y + (MyHeight / 2))
                    If Y = gymax Then hCurrentY(Y)
                    hCurrentX(gxmax - mywidth)
                    hPrint(mystr)
                ElseIf Y = gymax Then 'top line
                    hCurrentY(Y)

                    currentPoint.Y = currentPoint.Y - (MyHeight / 2)
                    hCurrentX(x)
                    hPrint(mystr)
                Else ' Y values for bar graph label '
                    hCurrentY(Y)

                    currentPoint.Y = currentPoint.Y - (MyHeight / 2)
                    hCurrentX(x)
                    hPrint(mystr)
                End If
            Case 1  'main subtitles
                oldsize = hFontSize()
                oldcolor = currentPen.Color
                fs = 1.5
                hFontSizeSET(oldsize * fs)
                mywidth = hTextwidth(mystr)
                ' The width limit is 90% of the usable form width, because (gxmax - gxmin) /
                ' gReScaleFactorx equals MeWidth. Each pass shrinks the scale by 10%: with a 10 pt
                ' base the title goes 15, 13.5, 12.15 and so on. The loop stops once the measured
                ' width stops changing.
                Do While mywidth > 0.9 * (gxmax - gxmin) / gReScaleFactorx
                    fs = fs * 0.9
                    hFontSizeSET(fs * oldsize)
                    mywidth = hTextwidth(mystr)
                    If oldwidth = mywidth Then Exit Do
                    oldwidth = mywidth
                Loop

                hforecolor(graph_forecolor)
                hFontSizeSET(oldsize * fs)
                mywidth = hTextwidth(mystr)


                If mywidth > (gxmax - gxmin) / gReScaleFactorx Then
                    hCurrentX(gxmin)
                Else
                    ' When grprintnow is set, the title is centred between gxmin and gxmax;
                    ' otherwise it is centred on half the usable form width.
                    If grprintnow Then
                        currentPoint.X = gxmin + (gxmax - gxmin) / 2 - mywidth / 2
                    Else
                        currentPoint.X = MeWidth / 2 - mywidth / 2
                    End If
                End If
                currentPoint.X = currentPoint.X * grZoom.Value / 100
                ' The title's top is 30 at 100% zoom and falls with the cube of the zoom ratio,
                ' giving 3.75 at 200%.
                currentPoint.Y = 30 * ((100 / grZoom.Value) ^ 3)
                'Version 4.9.3 tab offset correction
                If gTab.Visible Then
                    currentPoint.Y = currentPoint.Y + gTab.Height
                End If
                hPrint(mystr)

                fs = 1.25
                hFontSizeSET(oldsize * 1.25)
                mywidth = hTextwidth(grSubtitle)
                ' Do another quick loop here for subtitles. '
                subheight = hTextHeight(grSubtitle)
                Do While mywidth > 0.9 * (gxmax - gxmin) / gReScaleFactorx
                    fs = fs * 0.9
                    hFontSizeSET(fs * oldsize)
                    mywidth = hTextwidth(grSubtitle)

                    If oldwidth = mywidth Then Exit Do
                    oldwidth = mywidth
                Loop

                ' End subtitle resizing loop. '
                MyHeight = hTextHeight(grSubtitle)
                If mywidth > (gxmax - gxmin) / gReScaleFactorx Then
                    hCurrentX(gxmin)
                Else
                    If grprintnow Then
                        currentPoint.X = gxmin + (gxmax - gxmin) / 2 - mywidth / 2
                    Else
                        currentPoint.X = MeWidth / 2 - mywidth / 2
                    End If
                End If
                'Version 4.93 zoom
                currentPoint.X = currentPoint.X * grZoom.Value / 100
                currentPoint.Y = currentPoint.Y + subheight
                hPrint(grSubtitle)
                ' The font is restored so later labels are not affected by the title sizes.
                hFontSizeSET(oldsize) ' Reset to original font size. '
            Case 2  'y axis labels
                oldsize = hFontSize()
                hFontSizeSET(oldsize * 1.2)
                ' The y-axis name is drawn directly rather than through hPrint. The transform is
                ' already removed, so its position is in pixels.
                StringSize = gr.MeasureString(mystr, currentFont)
                Dim point1 As PointF
                Dim zoom As Single = grZoom.Value / 100
                ' -gxmin / gReScaleFactorx is the pixel column of x = 0, so the text ends at the y
                ' axis. MyHeight still holds the height measured before the font was enlarged.
                point1 = New PointF(-StringSize.Width - gxmin / gReScaleFactorx, -2 * MyHeight - (yymin - gymin) / gReScalefactorY / zoom)
                gr.DrawString(mystr, currentFont, currentBrush, point1)
                hFontSizeSET(oldsize)
            Case 3  'x axis labels
                oldsize = hFontSize()
                hFontSizeSET(oldsize * 1.2)
                ' This is half the data span, not the midpoint of the range. For example, xxmin 2
                ' and xxmax 10 give 4.
                fsize = (xxmax - xxmin) / 2 'x axis labels in center of x axis
                hCurrentX(fsize)
                currentPoint.X = currentPoint.X - (mywidth / 2)
                hCurrentY(Y)
                currentPoint.Y = currentPoint.Y + MyHeight
                If Y = gymax Then hCurrentY(Y)
                hPrint(mystr)
                hFontSizeSET(oldsize)
            Case 4  'z axis labels
                MyHeight = hTextHeight(mystr)
                mywidth = hTextwidth(mystr)
                hCurrentY(Y * grZoom.Value / 100)
                currentPoint.Y = currentPoint.Y - MyHeight
                If Y = gymax Then hCurrentY(Y)
                ' z labels sit 2% of the plotted width to the right of the largest data x.
                hCurrentX(xxmax + 0.02 * (gxmax - gxmin))
                hPrint(mystr)
            Case 5  'annotation
                Exit Select
            Case Else
                Exit Select
        End Select
    End Sub


    Private Function hFontSize()
        hFontSize = currentFont.Size
    End Function


    Private Sub hFontSizeSET(ByVal Value As Object)
        ' Every size change rebuilds the font as regular Arial, so any other family or style is
        ' lost.
        currentFont = New Font("Arial", Value, FontStyle.Regular)
    End Sub


    Private Sub drawaxes(ByVal xn As String, ByVal yn As String, ByRef xmult As Single, ByVal fourquadrant As Integer)
        Dim ystr, xstr As String
        Dim myy As Object, myx As Object, zoom As Decimal

        hdrawwidth(1)
        ' An empty range is widened by one so hScale never divides by zero.
        If xxmin = xxmax Then xxmax = xxmin + 1
        If yymin = yymax Then yymax = yymin + 1
        ' A positive xmult sets margins from the maxima: xxmax 10 with 0.1 gives a range of -1 to
        ' 11. A negative xmult sets margins from the span: 0 to 10 with -0.1 also gives -1 to 11.
        ' Because xmult is ByRef, its sign is restored afterwards.
        If xmult > 0 Then
            gxmin = 0 - xxmax * xmult
            gxmax = xxmax * (1 + xmult)
            gymin = yymin - yymax * xmult
            gymax = yymax * (1 + xmult)
        ElseIf xmult < 0 Then
            xmult = -xmult
            ' A maximum of zero or less leaves gxmax and gymax at their previous values.
            If xxmax > 0 Then gxmax = xxmax + xmult * (xxmax - xxmin)
            If yymax > 0 Then gymax = yymax + xmult * (yymax - yymin)
            If xxmin >= 0 Then gxmin = xxmin - xmult * (xxmax - xxmin)
            If xxmin < 0 Then gxmin = xxmin - xmult * (xxmax - xxmin)
            If yymin >= 0 Then gymin = yymin - xmult * (yymax - yymin)
            If yymin < 0 Then gymin = yymin - xmult * (yymax - yymin)
            xmult = -xmult
        Else
            gxmin = xxmin
            gxmax = xxmax
            gymin = yymin
            gymax = yymax
        End If
        ' Dividing the range by the zoom makes everything larger: at 200% the range is halved.
        zoom = grZoom.Value / 100
        gxmin = gxmin / zoom
        gxmax = gxmax / zoom
        gymin = gymin / zoom
        gymax = gymax / zoom

        If yext = "LIN" And gxmax - gxmin < 100 Then lPmult = 100
        hScale()
        myy = yymin : myx = xxmin
        ' myy and myx start at the data minimums; this branch resets them so the axes run from the
        ' origin.
        If Not fourquadrant Then
            myy = 0 : myx = 0

        End If


        ' JOB graphs get neither axis lines nor axis names.
        If yext = "JOB" Then
            ' Special case for plotting x axis points.'
            Exit Sub
        End If
        If yext = "FOR" And submodel = 1 And method = 6 Then
            ' Kendall Job Shop Parallel Processing mode.  Add a y axis to '
            ' accommodate the processor numbers.                          '
            hline(xxmin, yymax, xxmin, yymin)
            hline(xxmin, yymin, xxmax, yymin)
            Exit Sub
        End If
        ' LOC graphs get no axes through the origin unless submodel is 4.
        If yext <> "LOC" Or submodel = 4 Then
            hline(0, yymax, 0, myy)
            hline(myx, 0, xxmax, 0)
        End If
        If yext = "FOR" Then hline(0, 0, 0, myy)

        ' Labels are placed without the world transform, so it is removed before they are printed.
        unscaleMe()
        xstr = xn
        If xstr <> "" Then
            print_on_axis(3, 0, 0, xstr)
        End If

        ystr = yn
        If ystr <> "" Then
            print_on_axis(2, 0, 0, ystr)
        End If
    End Sub


    Private Sub hScale()
        MeWidth = Me.Width
        If Me.Panel1.Visible Then MeWidth = MeWidth - Me.Panel1.Width
        MeHeight = Me.Height
        If gTab.Visible Then MeHeight = MeHeight - gTab.Height
        ' Usable pixels divided by the plotted range. Height is divided by gymin - gymax so that y
        ' is flipped.
        gScaleFactorx = MeWidth / (gxmax - gxmin)
        gScaleFactorY = MeHeight / (gymin - gymax)
        scaleMe()
        gReScaleFactorx = 1 / gScaleFactorx
        gReScalefactorY = 1 / gScaleFactorY

    End Sub


    Private Sub scaleMe()
        If scaled = True Then Exit Sub
        ' Translate is prepended, so a point is shifted first and then scaled, which maps (gxmin,
        ' gymax) to the top-left pixel.
        gr.ScaleTransform(gScaleFactorx, gScaleFactorY)
        gr.TranslateTransform(-gxmin, -gymax)
        scaled = True
    End Sub


    Private Sub unscaleMe()
        ' The flag makes repeated calls harmless and keeps scaleMe from stacking a second
        ' transform.
        If scaled = False Then Exit Sub
        gr.ResetTransform()
        scaled = False
    End Sub


    Private Sub hline(ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single)
        Dim myPen As Pen
        Dim dw

        ' This pen width is one pixel in graph units (the y scale for WAI), but it is replaced by
        ' 1 before drawing.
        dw = gReScaleFactorx
        If yext = "WAI" Then dw = gReScalefactorY
        myPen = New Drawing.Pen(currentPen.Color, dw / 10)
        myPen.DashStyle = currentPen.DashStyle

        ' Going to setpen based on drawwidth.  The pen width needs to be scaled based on
        ' the graph size since page gets shrunk inside bounding box to 25 percent (?) of its original
        ' size.
        ' By adding the functionality above, we fix this.
        If scaled = False Then scaleMe()
        ' Mono widens a pen thinner than a pixel to one pixel of the y scale and then stretches it
        ' by the x scale, so steep lines came out many pixels wide; the line is drawn in pixels.
        Dim m As Drawing2D.Matrix = gr.Transform
        ' The endpoints are converted to pixels with a copy of the current matrix. The line is
        ' then drawn untransformed, and the matrix is restored so the graphics stays scaled for
        ' later calls.
        Dim pts() As PointF = {New PointF(x1, y1), New PointF(x2, y2)}
        m.TransformPoints(pts)
        gr.ResetTransform()
        myPen.Width = 1
        gr.DrawLine(myPen, pts(0), pts(1))
        myPen.Dispose()
        gr.Transform = m
    End Sub


End Class
