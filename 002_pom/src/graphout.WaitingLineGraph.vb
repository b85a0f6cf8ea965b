' Draws a bar chart of the queue-length distribution for k = 0 to mx, one bar per k, using the
' form's h-prefixed drawing helpers. The current graph number picks the series: cumulative
' P(N<=k), its complement P(N>k), or the point probabilities. For the point probabilities, the
' largest value sets the y range. All coordinates are multiplied by graphScale (100) before
' drawing, so printed values are divided back by it. When mx is below 15, each bar also gets its
' value and index printed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    Private Sub z_waitgraph()
        Dim lbl As Object
        Dim j As Object
        Dim zz(), i As Object
        Dim a As Object
        Dim b As Object
        Dim ht As Object
        Dim s As String
        Dim lastLabel As Object
        Dim labelBase As Object

        'show probabilities for all numbers in the queue system

        ' wait system

        graphScale = 100
        Dim mx As Object = nupper
        If submodel = 6 Or submodel = 7 Then
            mx = DrawDeclIOV5.a(5, 1) ' so we always use less than the upper bound
        End If

        ReDim zz(mx)

        xxmin = 0
        ' Leaves one unit on the right so the last bar, centred at mx + 1, fits inside the axis.
        xxmax = mx + 1
        yymin = 0
        If currentGraphNumber = 1 Then
            grSubtitle = "Cumulative probabilities P(N<=k)"
            For i = 0 To mx
                zz(i) = cumprobq(i)
            Next
            yymax = 1
        ElseIf currentGraphNumber = 2 Then
            grSubtitle = "Decumulative probabilities P(N>k)"
            For i = 0 To mx
                zz(i) = 1 - cumprobq(i)
            Next
            yymax = 1
        Else
            ' Starts at zero and rises to the largest probability, so the tallest bar reaches the
            ' top of the axis.
            yymax = 0
            grSubtitle = "Probabilities P(N = k)"
            For i = 0 To mx
                zz(i) = probq(i)
                If probq(i) > yymax Then
                    yymax = probq(i)
                End If
            Next
        End If

        xxmin *= graphScale
        xxmax *= graphScale
        yymin *= graphScale
        yymax *= graphScale

        drawaxes("Number in System", "Probability ", 0.3, 0)
        print_on_axis(0, 0, yymax, hFrmt(CSng(yymax / graphScale)))


        '  hForeColor moved below DrawStyle fix
        hDrawStyle(0)
        hdrawwidth(1)
        hforecolor(solClranswer)

        For i = 0 To mx
            ' Before scaling, bar k spans k + 0.75 to k + 1.25; k = 2 gives 275 to 325 after
            ' scaling, centred on 300 = (k + 1) * graphScale.
            a = i - 0.25
            b = zz(i)
            j = i + 0.25
            ht = 0
            a += 1
            j += 1


            a *= 100
            j *= 100
            ht *= 100
            b *= 100

            hbar(CSng(a), CSng(ht), CSng(j), CSng(b), solClranswer, True, 2)

            If mx < 15 Then
                lbl = hTextHeight("A")
                s = VB.Format(b / graphScale, "#.####")
                hCurrentX((i + 1) * graphScale)
                currentPoint.X -= hTextwidth(s) / 2

                ' A value label is printed only when it would sit more than 1.1 text heights from
                ' the last printed one, so bars of nearly equal height do not get overlapping
                ' labels.
                If abs(b + lbl - lastLabel) > 1.1 * lbl Then
                    hCurrentY(b)
                    currentPoint.Y -= 2 * lbl
                    hPrint(s)
                    labelBase = b
                    lastLabel = labelBase + lbl
                End If
                ' The index is printed at the axis baseline, one unit right of the bar's left
                ' edge.
                hCurrentX(a + 1)
                hCurrentY(0)
                hPrint(Str(i))
            End If
        Next

        'for some reason extra axis label doesn't appear
        LabelAxes(-mx)
        LabelAxes(1)

    End Sub

End Class
