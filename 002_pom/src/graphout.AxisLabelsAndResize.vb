' Draws the tick marks and labels on the graph's axes and responds when the form is resized.
' LabelAxes picks a labelling scheme from its argument: numeric y-axis ticks, row names, sparse
' row numbers, values from the first column of a, or evenly spaced numbers up to a negated
' maximum. Several schemes record the right edge of the last printed label in previous, so a later
' label that would overlap it is skipped while its tick is still drawn. Resizing rebuilds the
' graph through graphsetup once solving has started, and always sets startPaint.
Imports System.Math
Imports System.Double
Imports System.Drawing.Bitmap
Imports System.Drawing.Point
Imports System.Drawing.Rectangle
Imports System.Drawing.Graphics
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Multiplies x positions for grid lines and label widths in the negative-type branch.
    ''' </summary>
    Dim xScale As Object

    Private Sub LabelAxes(ByVal xlabeltype)
        hforecolor(graph_forecolor)

        Dim xlabeli, ylabeli, increment, xinterval, xstart, xfinish As Object
        Dim pagecount As Integer
        Dim xinc, yinc, xlabel, labelxs, labelys, labelyt, labelxt, labelxxx As Object
        Dim ylabel As String


        ' More than ten row names would crowd the axis, so the row-name scheme falls back to
        ' numbered rows.
        If nrows > 10 And xlabeltype = 2 Then xlabeltype = 3

        Select Case xlabeltype

            Case 1 'numbers all graph
                ' Each tick is 1% of the graph's x span long.
                xinc = (gxmax - gxmin) / 100

                labelys = yymax
' Counts the digits of yymax. ylabeli starts empty, so the first pass makes it 1. For yymax = 350
' the loop stops at ylabeli = 3, giving labelyt = 100. Because 350/100 = 3.5 is under 5, the step
' halves to 50 and ticks go at 0, 50, ..., 350.
Loop1:
                ylabeli = ylabeli + 1
                labelys = labelys / 10
                If labelys > 1 Then GoTo Loop1
                labelyt = 10 ^ (ylabeli - 1)
                labelxt = yymax / labelyt

                If labelxt < 5 Then labelyt = labelyt / 2

                For ylabeli = 0 To Fix(yymax / labelyt)
                    xlabel = ylabeli * labelyt
                    ' Values of a million or more are printed with digit grouping.
                    If xlabel >= 1000000 Then
                        ylabel = "########,#"
                        print_on_axis(0, 0, xlabel, Format(xlabel / graphScale, ylabel))
                    Else

                        print_on_axis(0, 0, xlabel, Format(xlabel / graphScale, ""))
                    End If
                    ' Full-width horizontal grid lines are drawn only for FOR, submodel 1, method
                    ' 6 with gridLines1 ticked; otherwise a short tick is drawn at the axis.
                    If yext = "FOR" And submodel = 1 And method = 6 And gridLines1.Checked Then
                        hline(xxmin, xlabel, xxmax, xlabel)
                    Else
                        hline(0, xlabel, xinc, xlabel)
                    End If
                Next ylabeli
                ' Ticks below zero repeat the same step down to yymin, and their labels are not
                ' divided by graphScale.
                If yymin < 0 Then
                    For ylabeli = 1 To (-yymin) / labelyt
                        xlabel = -ylabeli * labelyt
                        print_on_axis(0, 0, xlabel, Format(xlabel))
                        hline(0, xlabel, xinc, xlabel)
                    Next ylabeli
                End If

            Case 2
                ' Ticks rise 2% of the y span, and each row name sits at its row index times
                ' graphScale.
                yinc = (gymax - gymin) / 50
                previous = -1000 'label is okay
                For xlabeli = 1 To nrows
                    ylabel = yrname(xlabeli)
                    xlabel = hTextwidth(ylabel)
                    labelxs = xlabeli * graphScale
                    hline(labelxs, 0, labelxs, yinc)
                    print_on_axis(0, labelxs, 0, ylabel)
                Next xlabeli
            Case Is > 10
                yinc = (gymax - gymin) / 50
                previous = -1000 'label is okay
                For xlabeli = 1 To nrows
                    ylabel = yrname(xlabeli)
                    xlabel = hTextwidth(ylabel)
                    ' Types above 10 space the row names by (xlabeltype - 2) times graphScale, so
                    ' type 12 places row 3 at 30 × graphScale.
                    labelxs = xlabeli * graphScale * (xlabeltype - 2)
                    hline(labelxs, 0, labelxs, yinc)
                    print_on_axis(0, labelxs, 0, ylabel)
                Next xlabeli
            Case 3
                yinc = (gymax - gymin) / 50
                previous = -1000 'label is okay
                increment = 100

                ' The step keeps the count to about 100 labels: nrows = 250 gives pagecount 3,
                ' which labels rows 1, 4, 7 and so on.
                pagecount = nrows \ increment + 1
                xstart = 1
                xfinish = nrows
                ' LEA skips the first and last rows. QUA with one row sets the end to 0, so the
                ' loop draws nothing.
                If yext = "LEA" Then xstart = 2 : xfinish = nrows - 1
                If yext = "QUA" And nrows = 1 Then xfinish = 0
                For xlabeli = xstart To xfinish Step pagecount
                    ylabel = Str(xlabeli)
                    xlabel = hTextwidth(ylabel)
                    labelxs = xlabeli
                    hline(labelxs, 0, labelxs, yinc)
                    ' A label and a doubled tick appear only on ticks clear of the previous
                    ' label's right edge, whose width is converted by gScaleFactorx.
                    If labelxs > previous Then
                        print_on_axis(0, labelxs, 0, ylabel)
                        previous = labelxs + xlabel / gScaleFactorx
                        hline(labelxs, 0, labelxs, yinc * 2)
                    End If
                Next xlabeli
            Case 4
                yinc = (gymax - gymin) / 50
                previous = -1000
                increment = 100
                pagecount = nrows \ increment + 1
                xstart = 1
                xfinish = nrows
                For xlabeli = xstart To xfinish Step pagecount
                    ' Labels come from the first column of a for each row.
                    ylabel = Str(a(xlabeli, 1))
                    xlabel = hTextwidth(ylabel)
                    labelxs = xlabeli
                    hCurrentX(labelxs)
                    ' The tick is drawn under scaleMe and the label under unscaleMe, and the
                    ' doubled tick follows while still unscaled.
                    scaleMe()
                    hline(labelxs, 0, labelxs, yinc)
                    If labelxs > previous Then
                        unscaleMe()
                        print_on_axis(0, labelxs, 0, ylabel)
                        previous = labelxs + xlabel
                        hline(labelxs, 0, labelxs, yinc * 2)
                    End If
                Next xlabeli

            Case Is < 0
                yinc = (gymax - gymin) / 50
                previous = -1000 'label is okay
                xstart = 1
                xinterval = 1
                ' -xlabeltype is the axis maximum, and the spacing grows with it: -5000 gives
                ' steps of 100 from 0 to 5000.
                If -xlabeltype > 1000 Then xinterval = 100 : xstart = 0
                If -xlabeltype > 10000 Then xinterval = 1000
                If -xlabeltype > 100000 Then xinterval = 10000
                If -xlabeltype > 1000000 Then xinterval = 100000
                ' WAI starts the loop one unit earlier.
                If yext = "WAI" Then increment = 1 Else increment = 0
                For xlabeli = (xstart - increment) To -xlabeltype Step xinterval
                    labelxxx = xlabeli * xScale
                    ylabel = Str(xlabeli)
                    xlabel = hTextwidth(ylabel)
                    labelxs = xlabeli
                    hCurrentX(labelxs)
                    scaleMe()
                    hline(xlabeli, 0, xlabeli, yinc)
                    ' A 10-unit tolerance lets labels sit slightly closer together, and BAL labels
                    ' every tick.
                    If labelxs > previous - 10 Or yext = "BAL" Then
                        unscaleMe()
                        print_on_axis(0, labelxs, 0, ylabel)
                        scaleMe()
                        previous = labelxs + xlabel * xScale
                        If yext = "FOR" And submodel = 1 And method = 6 Then
                            ' Grid lines are drawn only inside the xxmin..xxmax range. They run
                            ' full height if gridLines0 is ticked, otherwise they are short ticks
                            ' above yymin.
                            If xlabeli >= xxmin And xlabeli <= xxmax Then
                                If gridLines0.Checked Then
                                    hline(labelxxx, yymin, labelxxx, yymax)
                                Else
                                    hline(labelxxx, yymin, labelxxx, yymin + yinc * 2)
                                End If
                            End If 'visible
                        Else
                            hline(xlabeli, 0, xlabeli, yinc * 2)
                        End If 'default
                    End If
                Next xlabeli

        End Select
    End Sub


    ''' <summary>
    ''' Rebuilds the layout through graphsetup only once startSolving is set, and always sets
    ''' startPaint.
    ''' </summary>
    Private Sub graphout_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        'User has resized the form

        If startSolving Then graphsetup()
        startPaint = True


    End Sub

    Private Sub graphout_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

        ' A form that is minimized when a resize ends is hidden.
        If Me.WindowState = FormWindowState.Minimized Then Me.Hide()

    End Sub

End Class
