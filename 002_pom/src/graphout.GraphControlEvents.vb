' Event handlers for the graph form update shared state and redraw the graph. The learning scroll
' bar and tab clicks go through graphsetup. The forecast and trend scroll bars clear the surface,
' redraw the forecast graph and relabel the axis. The option buttons highlight one constraint or
' the isoprofit line and restore the item highlighted before.
Option Explicit On

Imports System
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class graphout
    Inherits System.Windows.Forms.Form

    'module level variables


    'Hatching and fill private control procedures

    Private Sub hfillstyle(ByVal Value As Integer)

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Now the remaining events
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub hScrollLearn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrollLearn.ValueChanged
        resetLearnCoef = False
        graphsetup()
    End Sub


    Private Sub graphout_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged


        iWasHere = False

    End Sub

    Private Sub gTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gTab.Click

        ' The clicked tab's index becomes the current graph number, and SelectedIndex is set again
        ' after graphsetup so the visible tab matches that number.
        currentGraphNumber = sender.selectedindex
        tabWasSelected = True
        graphsetup()
        gTab.SelectedIndex = currentGraphNumber

    End Sub

    Private Sub option3d10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3d12.Click, option3d11.Click, option3d10.Click
        ' ar keeps the highlighted item between clicks: 0 means none, 1 to nrows a constraint,
        ' nrows + 1 the isoprofit line.
        Static ar
        ' The previous highlight is redrawn in the normal answer colours, so only one item stays
        ' highlighted.
        If ar > 0 Then
            hforecolor(solClranswer)
            hDrawStyle(0)
            hforecolor(solClranswer)
            If ar = nrows + 1 Then
                hDrawStyle(2)
                hforecolor(solClranswer2)
                lpDrawIsoprofit()
            Else
                lpDrawconstraint(ar)
                lplabelconstraint(ar)
            End If
        End If
        hforecolor(&HFF&)
        ar = 0
        ' Tags 0 and nrows + 1 are swapped. With nrows = 3, tag 0 gives nc = 4 (isoprofit) and tag
        ' 4 gives nc = 0, so nothing is highlighted.
        nc = sender.tag
        If sender.Tag = 0 Then nc = nrows + 1
        If sender.Tag = nrows + 1 Then nc = 0
        If nc > 0 Then
            hDrawStyle(0)
            If nc = nrows + 1 Then
                lpDrawIsoprofit()
            Else
                lpDrawconstraint(nc)
                lplabelconstraint(nc)
            End If
            ar = nc
        End If

    End Sub


    Private Sub hScrollFore_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrollFore.ValueChanged

        ' Method 1 labels the scroll bar "n"; any other method labels it "Alpha".
        If method = 1 Then
            LabelFore.Text = "n"
        Else
            LabelFore.Text = "Alpha"
        End If

        gr.Clear(Color.Bisque)
        z_foregraph()
        print_on_axis(1, gxmax, gymax, yptitle)

    End Sub
    Private Sub hScrollTrendInt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrollTrendInt.ValueChanged

        Labeltrendint.Text = "Intercept"

        gr.Clear(Color.Bisque)
        z_foregraph()
        print_on_axis(1, gxmax, gymax, yptitle)

    End Sub

    Private Sub hScrollTrendSlope_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hScrollTrendSlope.ValueChanged

        LabelTrendSlope.Text = "Slope"

        gr.Clear(Color.Bisque)
        z_foregraph()
        print_on_axis(1, gxmax, gymax, yptitle)

    End Sub

End Class
