Imports System.Drawing
Imports System.Drawing.Printing

Public Class PrintGraphTests
    ''' <summary>
    ''' File > Print with Problem/Data ticked and portrait, then print(the dialog) and Done. Mono
    ''' wants an installed printer for printing or previewing (CI adds a CUPS PDF queue). Prntfrm
    ''' fills its boxes on Activated, which Mono raises only under a window manager, so the test
    ''' raises it as the window manager would.
    ''' </summary>
    Private Shared Sub PrintFromDialog(print As Action(Of prntfrm))
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.OfType(Of prntfrm).FirstOrDefault(Function(p) p.Visible)
                               If f Is Nothing Then Exit Sub
                               t.Stop()
                               GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
                               f.infoBtn1.PerformClick()
                               f.print_info1.Checked = True
                               f.layoutPortrait.Checked = True
                               Try
                                   print(f)
                               Finally
                                   f.btnDone.PerformClick()
                               End Try
                           End Sub
        t.Start()
        pom.My.MyProject.Forms.results.PRINTTSM.PerformClick()
    End Sub

    ''' <summary>Quick Print with the preview's controller on the program's document: the preview's pages.</summary>
    Private Shared Function PreviewPages() As PreviewPageInfo()
        Dim doc = DataGridViewPrinter.DocToPrint
        Dim old = doc.PrintController
        Dim preview As New PreviewPrintController
        doc.PrintController = preview
        Try
            PrintFromDialog(Sub(f) f.btnQuickprint.PerformClick())
        Finally
            doc.PrintController = old
        End Try
        Return preview.GetPreviewPageInfo()
    End Function

    <Fact>
    Sub LongDataGridPrintsOnAsManyPagesAsItsRowsFill()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 90)
                   DataGridViewPrinter.DocToPrint.DefaultPageSettings.PaperSize = New PaperSize("Letter", 850, 1100)
                   Dim g = dataform.Problem
                   Dim rows = g.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible)
                   ' Each page repeats the caption (1.5 lines of its bold font) and the column headers.
                   Dim top = CInt(New Font(g.Font, FontStyle.Bold).Height * 1.5) + g.ColumnHeadersHeight
                   ' Letter less 1" margins top and bottom leaves 900 hundredths of an inch, and the
                   ' five columns fit its 750 width between the regular margins in one band.
                   For Each c As DataGridViewColumn In g.Columns
                       c.Width = 100
                   Next
                   Assert.Equal(CInt(Math.Ceiling(rows / ((900 - top) \ g.Rows(1).Height))), PreviewPages().Length)
               End Sub)
    End Sub

    ''' <summary>
    ''' Transportation's first header is "Optimal cost =" over the cost: on the preview's page,
    ''' the rows of that header cell (its colour at the column's right end) hold two lines of text
    ''' (runs of rows with dark dots in the column).
    ''' </summary>
    <Fact>
    Sub PrintedTransportationHeaderHoldsTheCost()
        Ui.Run(Sub()
                   NewProblem("Transportation", "", 2, 3)
                   EnterFrom(1, {2, 3, 1, 20}, {5, 4, 8, 30}, {10, 25, 15})
                   Solve()
                   Dim page = CType(PreviewPages()(0).Image, Bitmap)
                   Dim x0 = DataGridViewPrinter.DocToPrint.DefaultPageSettings.Margins.Left
                   Dim x1 = x0 + output1.Problem.Columns(0).Width - 2
                   Dim back = output1.Problem.Columns(0).HeaderCell.InheritedStyle.BackColor.ToArgb()
                   Dim inked = Enumerable.Range(0, page.Height).Where(Function(y) page.GetPixel(x1, y).ToArgb() = back AndAlso Enumerable.Range(x0, x1 - x0).Any(Function(x) page.GetPixel(x, y).GetBrightness() < 0.3)).ToList()
                   Assert.Equal(2, inked.Where(Function(y) Not inked.Contains(y - 1)).Count())
               End Sub)
    End Sub

    ''' <summary>
    ''' Quick Print on the printer into a file: Mono's printer graphics write PostScript, which
    ''' Ghostscript draws at 100 dots an inch, a dot a hundredth of an inch as on the preview's
    ''' page. The dark dots of the preview (its text; lines are gray) are darkish there too, a
    ''' little blurred and maybe a dot lower (PostScript measures from the foot of the page).
    ''' </summary>
    <Fact>
    Sub PrintedResultsShowTheTextOfThePreview()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 3, 2)
                   Enter({3, 5}, {1, 0, Nothing, 4}, {0, 2, Nothing, 12}, {3, 2, Nothing, 18})
                   Solve()
                   Dim preview = CType(PreviewPages()(0).Image, Bitmap)
                   Dim ps = IO.Path.Combine(IO.Path.GetTempPath(), "lpresults.ps")
                   With DataGridViewPrinter.DocToPrint.PrinterSettings
                       .PrintToFile = True
                       .PrintFileName = ps
                       PrintFromDialog(Sub(f) f.btnQuickprint.PerformClick())
                       .PrintToFile = False
                   End With
                   Diagnostics.Process.Start("gs", "-q -sDEVICE=png16m -r100 -o " & ps & ".png " & ps).WaitForExit()
                   Using printed As New Bitmap(ps & ".png")
                       Dim ink As Func(Of Color, Integer) = Function(c) 765 - c.R - c.G - c.B
                       Dim inPreview = 0, inBoth = 0
                       For x = 0 To printed.Width - 1
                           For y = 0 To printed.Height - 2
                               If ink(preview.GetPixel(x, y)) > 465 Then
                                   inPreview += 1
                                   If ink(printed.GetPixel(x, y)) > 315 Or ink(printed.GetPixel(x, y + 1)) > 315 Then inBoth += 1
                               End If
                           Next
                       Next
                       Assert.True(inBoth > 0.9 * inPreview, inBoth & " of " & inPreview & " dark dots")
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' A click on the window, after which Mono repaints it (Refresh here), a right click at the
    ''' point, and Save as BMP from the menu, the file named in the save dialog: the dots of the
    ''' colour in the picture saved (every fourth dot each way).
    ''' </summary>
    Private Shared Function SavedDots(f As Form, at As Point, saveItem As ToolStripItem, dialog As SaveFileDialog, colour As Color) As Integer
        f.Refresh()
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0)})
        Application.DoEvents()   ' the menu shows
        dialog.FileName = IO.Path.Combine(IO.Path.GetTempPath(), f.Name & ".bmp")
        IO.File.Delete(dialog.FileName)   ' else the dialog asks to replace it
        Ui.Dialog = Sub(d) CType(d.AcceptButton, Button).PerformClick()
        saveItem.PerformClick()
        Using bmp As New Bitmap(dialog.FileName)
            Return Dots(bmp, colour)
        End Using
    End Function

    Private Shared Function Dots(bmp As Bitmap, colour As Color) As Integer
        For x = 0 To bmp.Width - 1 Step 4
            For y = 0 To bmp.Height - 1 Step 4
                If bmp.GetPixel(x, y).ToArgb() = colour.ToArgb() Then Dots += 1
            Next
        Next
    End Function

    ''' <summary>The menu opens over the feasible region (cyan), which the picture keeps whole.</summary>
    <Fact>
    Sub SavedGraphImageShowsTheFeasibleRegion()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 3, 2)
                   Enter({3, 5}, {1, 0, Nothing, 4}, {0, 2, Nothing, 12}, {3, 2, Nothing, 18})
                   Solve()
                   pom.My.MyProject.Forms.results.WINDOW7TSM.PerformClick()
                   Dim g = pom.My.MyProject.Forms.graphout
                   Dim cyan = Dots(g.GetFormImage(), Color.Cyan)
                   Assert.True(cyan > 1000, cyan & " cyan dots of the feasible region")
                   Assert.Equal(cyan, SavedDots(g, New Point(300, 300), g.SaveAsBMP, g.SaveFileDialog1, Color.Cyan))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' An LP graph, then the breakeven graph (400 units), over whose corner the results window
    ''' stays: the saved picture is the graph's own, as with the results window hidden.
    ''' </summary>
    <Fact>
    Sub SavedGraphImageUnderTheResultsWindowIsTheGraphsOwn()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Linear Programming", "", 3, 2)
                   Enter({3, 5}, {1, 0, Nothing, 4}, {0, 2, Nothing, 12}, {3, 2, Nothing, 18})
                   Solve()
                   main.WINDOW7TSM.PerformClick()
                   main.EDITDATAtsm.PerformClick()
                   NewProblem("Breakeven Analysis", "Breakeven Analysis (Cost vs. Revenue)", 3)
                   EnterFrom(0, {Nothing, 3600}, {Nothing, 7}, {Nothing, Nothing, 16})
                   Solve()
                   main.WINDOW7TSM.PerformClick()
                   Dim g = pom.My.MyProject.Forms.graphout
                   Dim saved = SavedDots(g, New Point(900, 300), g.SaveAsBMP, g.SaveFileDialog1, Color.Bisque)
                   output1.Hide()
                   Assert.Equal(Dots(g.GetFormImage(), Color.Bisque), saved)
                   main.EDITDATAtsm.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Mean 100, deviation 15, cutoff 129.4 (z = 1.96): the curve is filled green left of the
    ''' cutoff; the menu opens at the window's corner.
    ''' </summary>
    <Fact>
    Sub SavedNormalPictureShowsTheCurve()
        Ui.Run(Sub()
                   pom.My.MyProject.Forms.results.NORMALDISTRIBUTIONtsm.PerformClick()
                   Dim n = pom.My.MyProject.Forms.frmNormal
                   n.text10.Text = "100" : n.text11.Text = "15"
                   n.Compute0.Checked = True : n.tail1.Checked = True : n.text14.Text = "129.4"
                   n.command10.PerformClick()
                   Dim green = Color.FromArgb(153, 255, 153)
                   Dim drawn = Dots(CType(GetType(frmNormal).GetMethod("GetFormImage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(n, Nothing), Bitmap), green)
                   Assert.True(drawn > 1000, drawn & " green dots under the curve")
                   Assert.Equal(drawn, SavedDots(n, Point.Empty, n.SaveAsBMP, n.SaveFileDialog1, green))
                   n.Command11.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' A root decision between two branches, the second worth 10, solved: the values and the
    ''' chosen branch are blue; the menu opens at the window's corner.
    ''' </summary>
    <Fact>
    Sub SavedTreePictureShowsTheTree()
        Ui.Run(Sub()
                   NewProblem("Decision Analysis", "Decision Trees", 0)
                   Dim t = pom.My.MyProject.Forms.frmDecTree
                   t.scrollNumToAdd.Value = 2 : t.cmdAddBranches.PerformClick()
                   t.scrollNode.Value = 3 : t.txtProfit.Text = "10"
                   Solve()
                   ' The repaint runs no other window message: a right click's button-up and menu
                   ' ran inside it, and the menu's clicks went to the tree.
                   Dim ran = False
                   t.BeginInvoke(Sub() ran = True)
                   t.Refresh()
                   Assert.False(ran)
                   Dim blue = SavedDots(t, Point.Empty, t.SaveAsBMP, t.SaveFileDialog1, Color.Blue)
                   Assert.True(blue > 10, blue & " blue dots of the values and the chosen branch")
                   pom.My.MyProject.Forms.results.EditDecTreeTSM.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Build (cost 10) leads to an event: 100 with probability 0.6, -40 with 0.4, so 44 - 10 = 34;
    ''' Wait, switched to a decision node, is worth 20. The root takes the larger, 34.
    ''' </summary>
    <Fact>
    Sub TreeBuiltInTheEditorRollsBackItsExpectedValue()
        Ui.Run(Sub()
                   NewProblem("Decision Analysis", "Decision Trees", 0)
                   Dim t = pom.My.MyProject.Forms.frmDecTree
                   t.scrollNode.Value = 1 : t.scrollNumToAdd.Value = 2 : t.cmdAddBranches.PerformClick()
                   t.scrollNode.Value = 2 : t.cmdAddBranches.PerformClick()
                   t.scrollNode.Value = 2 : t.txtBranchName.Text = "Build" : t.txtProfit.Text = "-10"
                   t.scrollNode.Value = 3 : t.txtBranchName.Text = "Wait" : t.cmdDecision.PerformClick() : t.txtProfit.Text = "20"
                   t.scrollNode.Value = 4 : t.txtProb.Text = "0.6" : t.txtProfit.Text = "100"
                   t.scrollNode.Value = 5 : t.txtProb.Text = "0.4" : t.txtProfit.Text = "-40"
                   Solve()
                   Assert.Equal({"Build", "Wait"}, {nodes(2).name, nodes(3).name})
                   Assert.True(nodes(3).decisionNode)
                   Assert.Equal(44.0, CDbl(nodes(2).Value), 4)
                   Assert.Equal(34.0, CDbl(nodes(1).Value), 4)
                   Assert.Equal(2, nodes(1).childUsed)
                   pom.My.MyProject.Forms.results.EditDecTreeTSM.PerformClick()
               End Sub)
    End Sub
End Class
