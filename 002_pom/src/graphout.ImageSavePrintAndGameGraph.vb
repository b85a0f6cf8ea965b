' Captures the graph window as a bitmap for saving, copying and printing, starts the screen
' snipping tool, redraws the graph when its controls change, and draws the graph for a game with
' two strategies on one side. GetFormImage is the shared capture step used by saving, copying and
' printGraph. printGraph keeps its capture in printImage, which PrintDocument1_PrintPage draws
' centred on the page and which is disposed once the preview dialog closes. z_gamegraph reads the
' payoff matrix a and the solution values game_p, game_q and gameValue, then sets the shared scale
' fields before drawing through the h-prefixed helpers.
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Partial Public Class graphout
    Inherits System.Windows.Forms.Form


    Public Structure constraintpoints
        Public i_con_type As Integer
        Public x1 As Single
        Public y1 As Single
        Public x2 As Single
        Public y2 As Single
    End Structure

    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        ' Test to see if the snipping tool item was selected
        Dim selectedItem As String = e.ClickedItem.Text
        If selectedItem = "Snipping Tool" Then
            ' A 32-bit process on 64-bit Windows has System32 redirected, so the sysnative alias
            ' is used to reach the real folder.
            If Environment.Is64BitProcess = False Then
                Diagnostics.Process.Start("C:\Windows\sysnative\SnippingTool.exe")
            Else
                Diagnostics.Process.Start("C:\Windows\system32\SnippingTool.exe")
            End If
        End If
    End Sub
    ''' <summary>
    ''' This also runs on a double-click of the form; the capture is disposed whether or not the
    ''' dialog is confirmed.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, SaveAsBMP.Click
        Dim bmp As Bitmap = GetFormImage()
        SaveFileDialog1.Filter = "bmp|*.bmp"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim fname As String = SaveFileDialog1.FileName
            bmp.Save(fname, System.Drawing.Imaging.ImageFormat.Bmp)
        End If
        bmp.Dispose()
    End Sub
    Public Function GetFormImage() As Bitmap
        ' The menu is closed and the graph brought to the front and drawn again first, so neither
        ' the menu, another window nor a blank is taken. Mono raises a window only when its place
        ' among the windows changes, and the graph may be first in the list yet under the others.
        ContextMenuStrip1.Close()
        SendToBack()
        BringToFront()
        Refresh()
        Application.DoEvents()
        Dim frm_g As Graphics = Me.CreateGraphics
        ' The bitmap is sized to the client area and filled by BitBlt from the window's device
        ' context, so it holds the pixels as they are currently on screen.
        Dim bmp As New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, frm_g)
        Dim bmp_g As Graphics = Graphics.FromImage(bmp)
        Dim dest As IntPtr = bmp_g.GetHdc
        Dim source As IntPtr = frm_g.GetHdc
        BitBlt(dest, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, source, 0, 0, SRCCOPY)
        ' Each GetHdc must be released before its Graphics is disposed.
        frm_g.ReleaseHdc(source)
        bmp_g.ReleaseHdc(dest)
        bmp_g.Dispose()
        frm_g.Dispose()
        Return bmp
    End Function
    Private Sub CopyImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyImageToolStripMenuItem.Click
        Dim bmp As Bitmap = GetFormImage()
        Clipboard.SetDataObject(bmp)
    End Sub

    Private Sub PrintImageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintImageToolStripMenuItem.Click
        printGraph()

    End Sub
    ''' <summary>
    ''' Set by printGraph and read by PrintDocument1_PrintPage, so it is valid only while the
    ''' preview dialog is open.
    ''' </summary>
    Dim printImage As Bitmap
    Public Sub printGraph()
        ' Taken before the preview lies over the window; Mono's own preview does not print.
        printImage = GetFormImage()
        Dim dlgPrePview As New EnhancedPrintPreviewDialog
        dlgPrePview.Width = 900
        dlgPrePview.Height = 700
        dlgPrePview.Document = PrintDocument1
        dlgPrePview.ShowDialog()
        printImage.Dispose()
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x, y As Integer
        Dim fwidth As Integer = Me.ClientSize.Width
        Dim fheight As Integer = Me.ClientSize.Height
        ' get centered window
        With PrintDocument1.DefaultPageSettings.PaperSize
            ' Pixel sizes are compared with paper sizes given in hundredths of an inch. For
            ' example, width 851 and client width 600 give (851-600)/2 = 125.5, which
            ' Convert.ToInt32 rounds to even, giving 126. A window wider than the paper starts at
            ' 0.
            If fwidth < .Width Then
                ' centering window
                x = Convert.ToInt32(((.Width - fwidth) / 2))
            Else
                x = 0
            End If
            If fheight < .Height Then
                ' centering window
                y = Convert.ToInt32(((.Height - fheight) / 2))
            Else
                y = 0
            End If
        End With
        ' create a new rectangle with the new size
        Dim rect As New Rectangle(x, y, fwidth, fheight)
        ' draw the image
        e.Graphics.DrawImage(printImage, rect)
    End Sub

    ''' <summary>
    ''' Any of the three statistics check boxes redraws the whole graph.
    ''' </summary>
    Private Sub CheckStatBar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStatBar.CheckedChanged, CheckStatLineOnBar.CheckedChanged, CheckStatFreqChart.CheckedChanged
        graphsetup()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        graphsetup()
    End Sub
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        graphsetup()
    End Sub

    Private Sub z_gamegraph()
        Dim kv, xlabel As String
        Dim col As Integer
        hDrawStyle(0)
        ' col 1 draws one segment per column, with the two rows as the ends. col 2 draws one
        ' segment per row. With more than two columns col is 1, and with more than two rows it is
        ' 2. A 2x2 game uses currentGraphNumber, and any other value leaves col at 0, which takes
        ' the same branches as 1.
        If ncols > 2 Then
            col = 1
        ElseIf nrows > 2 Then
            col = 2
        ElseIf currentGraphNumber = 0 Then
            col = 1
        ElseIf currentGraphNumber = 1 Then
            col = 2
        End If

        Dim amax As Object
        Dim rv, cv, tmp1 As Object
        ' no max value and negative
        amax = -1.0E+30
        ' postive min
        tmp1 = 1.0E+30
        For rv = 1 To nrows
            For cv = 1 To ncols
                If a(rv, cv) > amax Then amax = a(rv, cv)
                If a(rv, cv) < tmp1 Then tmp1 = a(rv, cv)
            Next cv
        Next rv
        ' The horizontal range is the 0–1 span in xxmin/xxmax, widened by half a unit on each
        ' side.
        gxmin = -0.5 ' min
        gxmax = 1.5  ' max

        ' The value range is stretched to include zero. Entries 3..7 give 0..7, and entries -4..-1
        ' give -4..0.
        If tmp1 > 0 Then tmp1 = 0 ' guarantee axis
        If amax < 0 Then amax = 0 ' guarantee axis

        yymin = tmp1
        yymax = amax
        xxmin = 0
        xxmax = 1

        If col = 1 Then
            kv = "p"
            grSubtitle = "Row's graph vs. Column's Strategies"
        Else
            kv = "q"
            grSubtitle = "Column's graph vs. Row's Strategies"
        End If

        drawaxes(kv, "Value", -0.3F, 0)
        hforecolor(graph_forecolor)
        ' The vertical lines at x = 0 and x = 1 span the full value range, and each strategy
        ' segment runs between them.
        hline(1, yymax, 1, yymin)
        hline(0, yymax, 0, yymin)
        hforecolor(RGB(0, 0, 0))
        hCurrentX((gxmax + gxmin) / 2)
        hCurrentY(0)
        hCurrentX(0)
        ' shift pointer to left to centre <O> on axis
        currentPoint.X = currentPoint.X - hTextwidth(" 0")
        hCurrentY(0)
        hPrint(Str$(0))
        hCurrentX(1)
        hCurrentY(0)
        hPrint(Str$(1))
        hforecolor(solClranswer)
        Dim yv1, xv1 As Object
        If col = 2 Then
            ' draw value lines
            For rv = 1 To nrows
                ' Row rv is plotted from (0, a(rv,2)) to (1, a(rv,1)). For example, a row (3, 5)
                ' runs from (0,5) to (1,3). The left label is moved left by its own width so it
                ' ends at the axis, and both labels are moved down half a text height.
                xv1 = a(rv, 2)
                yv1 = a(rv, 1)
                hline(0, xv1, 1, yv1)
                xlabel = Str$(a(rv, 2))
                h = hTextwidth(xlabel)
                hCurrentX(0)
                currentPoint.X = currentPoint.X - h
                hCurrentY(a(rv, 2))
                currentPoint.Y = currentPoint.Y + hTextHeight("A") / 2
                hPrint(Str$(a(rv, 2)))
                hCurrentX(1)
                hCurrentY(a(rv, 1))
                currentPoint.Y = currentPoint.Y + hTextHeight("A") / 2 ' vertical centring
                hPrint(Str$(a(rv, 1)) & yrname(rv))
            Next rv
            ' The solution lines are drawn in a second style and colour: a vertical at game_p up
            ' to gameValue, then a horizontal back to the value axis. Both are labelled on the
            ' axes.
            hDrawStyle(2)

            hforecolor(solClranswer2)
            hline(game_p, 0, game_p, gameValue)
            hline(0, gameValue, game_p, gameValue)
            print_on_axis(0, 0, gameValue, hFrmt(gameValue))
            print_on_axis(0, game_p, 0, hFrmt(game_p))

        Else
            ' Column cv is plotted from (0, a(2,cv)) to (1, a(1,cv)), labelled with its value and
            ' ycname(cv).
            For cv = 1 To ncols
                xv1 = a(2, cv)
                yv1 = a(1, cv)
                hline(0, xv1, 1, yv1)
                xlabel = Str$(xv1)
                h = hTextwidth(xlabel)
                hCurrentX(0)
                currentPoint.X = currentPoint.X - h
                hCurrentY(xv1)
                currentPoint.Y = currentPoint.Y + hTextHeight("A") / 2
                hPrint(Str$(xv1))
                hCurrentX(1)
                hCurrentY(yv1)
                currentPoint.Y = currentPoint.Y + hTextHeight("A") / 2 ' vertical centring
                hPrint(Str$(yv1) & ycname(cv))
            Next cv
            hDrawStyle(2)

            hforecolor(solClranswer2)
            ' game_q plays here the part that game_p plays in the row branch.
            hline(game_q, 0, game_q, gameValue)
            hline(0, gameValue, game_q, gameValue)
            print_on_axis(0, 0, gameValue, hFrmt(gameValue))
            print_on_axis(0, game_q, 0, hFrmt(game_q))


        End If
    End Sub

    Private Sub grZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grZoom.ValueChanged
        graphsetup()
    End Sub
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        graphsetup()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Sets every background colour component to 0, then disables the button before redrawing.
        colorBackGraphR = 0
        colorBackGraphG = 0
        colorBackGraphB = 0
        Button2.Enabled = False
        graphsetup()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        colorForeGraphR = 0
        colorForeGraphG = 0
        colorForeGraphB = 0
        Button3.Enabled = False
        ' graph_forecolor is rebuilt from the zeroed components because the drawing code reads
        ' that field, not the components. When yext is "LIN" the graph is set up a second time
        ' after pending events are handled.
        graph_forecolor = RGB(colorForeGraphR, colorForeGraphG, colorForeGraphB)
        graphsetup()
        System.Windows.Forms.Application.DoEvents()
        If yext = "LIN" Then graphsetup()
    End Sub
    Private Sub graphout_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' A minimized window is hidden and graphoutDummy is shown in its place, when the solve has
        ' a graph (Mono raises this also when a solve without one sets the hidden window's state).
        If WindowState = FormWindowState.Minimized And capgraph <> "" Then
            Hide()
            graphoutDummy.Visible = True
        End If
    End Sub

End Class
