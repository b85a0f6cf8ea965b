''' <summary>
''' Drives the main window's Edit, Format and Tools commands by clicking their menu items inside
''' Ui.Run. It then checks the data grid dataform.Problem, the shared problem state (a, nrows,
''' yrname), the clipboard and the forms those commands open. Column and SelectRows read and select
''' grid cells through Item(column, row), and Field reads a private field of frmNormal by
''' reflection. Where a dialog opens, the handler set on Ui.Dialog fills it in and presses its
''' button. The tests that change lasting settings, the toolbar font and an option written by
''' get_putINI, put them back before they end.
''' </summary>
Public Class EditFormatToolsTests
    Private Shared ReadOnly Property main As results
        Get
            Return pom.My.MyProject.Forms.results
        End Get
    End Property

    ''' <summary>
    ''' Reads column c as text from grid row 1 to RowCount - 1, skipping row 0, so grid row r is
    ''' element r - 1; CStr turns an empty cell's Nothing into "".
    ''' </summary>
    Private Shared Function Column(c As Integer) As String()
        Dim g = dataform.Problem
        Return Enumerable.Range(1, g.RowCount - 1).Select(Function(r) CStr(g.Item(c, r).Value)).ToArray()
    End Function

    ''' <summary>
    ''' The selection is cleared first, so a row command acts on exactly the rows given, each marked
    ''' by its cell in column 1.
    ''' </summary>
    Private Shared Sub SelectRows(ParamArray rows() As Integer)
        dataform.Problem.ClearSelection()
        For Each r In rows
            dataform.Problem.Item(1, r).Selected = True
        Next
    End Sub

    <Fact>
    Sub InsertingAndDeletingRowsKeepsDataAligned()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 4)
                   Enter({1}, {2}, {3}, {4})
                   SelectRows(2, 3)   ' a run of two rows: two new rows follow it
                   main.InsertRowsTSM.PerformClick()
                   ' With rows 2 and 3 selected, the two new rows go after row 3: values 1, 2, 3,
                   ' 4 become 1, 2, 3, 0, 0, 4.
                   Assert.Equal({"1", "2", "3", "0", "0", "4"}, Column(1))
                   Assert.Equal("Past Period 4", CStr(dataform.Problem.Item(0, 6).Value))
                   ' Deleting grid rows 1 and 4 removes the 1 and the first new 0, leaving 2, 3,
                   ' 0, 4; nrows and a(4, 1) show that the problem arrays follow the grid.
                   SelectRows(1, 4)
                   main.DeleteRowsTSM.PerformClick()
                   Assert.Equal({"2", "3", "0", "4"}, Column(1))
                   Assert.Equal(4, nrows)
                   Assert.Equal(4.0, CDbl(a(4, 1)))
                   SelectRows(4)   ' the last row: the new row after it starts blank
                   main.InsertRowsTSM.PerformClick()
                   Assert.Equal({"2", "3", "0", "4", "0"}, Column(1))
                   ' Destinations 1 and 2 deleted in one go: Destination 3 and the supplies move left.
                   dataHasBeenModified = False   ' as after a save
                   NewProblem("Transportation", "", 2, 3)
                   ' Two sources, each with costs to three destinations and a supply, then the
                   ' demands; after the delete, column 1 holds destination 3 (3, 6, 15) and column
                   ' 2 holds the supplies.
                   Enter({1, 2, 3, 10}, {4, 5, 6, 20}, {7, 8, 15})
                   dataform.Problem.ClearSelection()
                   dataform.Problem.Item(1, 1).Selected = True
                   dataform.Problem.Item(2, 1).Selected = True
                   main.DeleteColumnsTSM.PerformClick()
                   Assert.Equal({"3", "6", "15"}, Column(1))
                   Assert.Equal({"10", "20"}, Column(2).Take(2))
               End Sub)
    End Sub

    <Fact>
    Sub CopiedCellsPasteBackThroughTheClipboard()
        Ui.Run(Sub()
                   NewProblem("Transportation", "", 2, 2)
                   Enter({5, 7, 10}, {6, 8, 20})
                   ' Copies column 1, rows 1 and 2 (5 and 6), then pastes from cell (2, 1), so the
                   ' block lands in column 2: a(1, 2) = 5 and a(2, 2) = 6.
                   dataform.Problem.ClearSelection()
                   dataform.Problem.Item(1, 1).Selected = True
                   dataform.Problem.Item(1, 2).Selected = True
                   main.CopyTSM.PerformClick()
                   dataform.Problem.ClearSelection()
                   dataform.Problem.CurrentCell = dataform.Problem.Item(2, 1)
                   main.PasteTSM.PerformClick()
                   Assert.Equal(5.0, CDbl(a(1, 2)))
                   Assert.Equal(6.0, CDbl(a(2, 2)))
                   ' The copy with headers is tab separated, with an empty corner cell before the
                   ' column names and a CRLF after each row.
                   main.CopyTableWithHeadersTSM.PerformClick()
                   Assert.StartsWith(vbTab & "Destination 1" & vbTab & "Destination 2" & vbTab & "SUPPLY" & vbCrLf & "Source 1" & vbTab & "5" & vbTab & "5" & vbTab & "10", Clipboard.GetText())
               End Sub)
    End Sub

    <Fact>
    Sub MyLabPasteOfARegressionPutsTheChosenDependentVariableFirst()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Least Squares - Simple and Multiple Regression", 3, 1)
                   ' The text has a header row, a label column and two variables; after the paste
                   ' the labels go to yrname and the chosen Advertising fills column 1, ahead of
                   ' Sales.
                   Clipboard.SetText("Month" & vbTab & "Sales" & vbTab & "Advertising" & vbCrLf & "Jan" & vbTab & "10" & vbTab & "3" & vbCrLf &
                                     "Feb" & vbTab & "12" & vbTab & "4" & vbCrLf & "Mar" & vbTab & "15" & vbTab & "5" & vbCrLf)
                   Ui.Dialog = Sub(f)
                                   Dim reg = CType(f, myOMlabRegForm)
                                   reg.option11.Checked = True   ' Advertising is the dependent variable
                                   reg.Button1.PerformClick()
                               End Sub
                   main.PasteFromMyomlabTSM.PerformClick()
                   Assert.Empty(Ui.Messages)
                   Assert.Equal({"3", "4", "5"}, Column(1))
                   Assert.Equal({"10", "12", "15"}, Column(2))
                   Assert.Equal("Mar", yrname(3))
               End Sub)
    End Sub

    <Fact>
    Sub DecimalsCommaAndHiddenZeroesChangeTheShownText()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   Enter({1234.25}, {0})
                   ' With at most 2 decimals set, one click for fewer decimals shows 1234.25 to
                   ' one place, as 1234.3.
                   changeMaxDecimal(2)
                   main.DecDecTSM.PerformClick()
                   Assert.Equal("1234.3", Column(1)(0))
                   main.COMMAtsm.PerformClick()
                   Assert.Equal("1,234.3", Column(1)(0))
                   ' The second comma click turns the separator off again, and ZEROES likewise
                   ' hides the 0 of row 2 and then shows it again.
                   main.COMMAtsm.PerformClick()
                   main.ZEROESTSM.PerformClick()
                   Assert.Equal("", Trim(Column(1)(1)))
                   main.ZEROESTSM.PerformClick()
                   Assert.Equal("0", Column(1)(1))
                   Enter({"1,234,567"})   ' both thousands separators are dropped
                   Assert.Equal(1234567.0, CDbl(a(1, 1)))
               End Sub)
    End Sub

    ''' <summary>
    ''' Size 16 from the toolbar: the active grid's cells take it, and a cell's text is drawn
    ''' (dark dots inside the cell on the grid's picture). Size 10 is put back for the other tests.
    ''' </summary>
    <Fact>
    Sub AFontSizeFromTheToolbarShowsInTheGridsCells()
        ' The size and the picture are captured before Arial 10 is put back, and the asserts come
        ' after that reset, so a failure still leaves the toolbar at its usual size.
        Ui.Run(Sub()
                   NewProblem("Transportation", "", 2, 2)
                   For Each name In {"Arial", "DejaVu Serif"}
                       main.TSCBfont.SelectedItem = name
                       main.TSCBfontSize.SelectedItem = "16"
                       Dim g = dataform.Problem
                       Dim size = g.Item(1, 1).InheritedStyle.Font.Size
                       Dim cell = g.GetCellDisplayRectangle(1, 1, False)
                       Dim bmp As New Drawing.Bitmap(g.Width, g.Height)
                       g.DrawToBitmap(bmp, g.ClientRectangle)
                       main.TSCBfont.SelectedItem = "Arial"
                       main.TSCBfontSize.SelectedItem = "10"
                       Assert.Equal(16.0F, size)
                       Assert.True(Enumerable.Range(cell.X, cell.Width - 1).Any(Function(x) Enumerable.Range(cell.Y, cell.Height - 1).Any(Function(y) bmp.GetPixel(x, y).GetBrightness() < 0.3)), name & ": no text drawn in " & cell.ToString())
                   Next
               End Sub)
    End Sub

    Private Shared Function Field(f As frmNormal, name As String) As Object
        ' GetField returns Nothing when no private instance field has that name, so a renamed
        ' field fails here with a NullReferenceException rather than a failed assertion.
        Return GetType(frmNormal).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    <Fact>
    Sub NormalCalculatorGivesTheTailProbabilityAndTheCutoff()
        Ui.Run(Sub()
                   main.NORMALDISTRIBUTIONtsm.PerformClick()
                   Dim n = pom.My.MyProject.Forms.frmNormal
                   ' (129.4 - 100) / 15 = 1.96, so 97.5% lies below it and 2.5% to the right.
                   n.text10.Text = "100" : n.text11.Text = "15"
                   n.Compute0.Checked = True : n.tail1.Checked = True : n.text14.Text = "129.4"   ' z = 1.96
                   n.command10.PerformClick()
                   Assert.Equal("97.5%", Field(n, "prob_center"))
                   Assert.Equal("2.5%", Field(n, "prob_right"))
                   n.command10.PerformClick()   ' back to the data
                   ' Compute1 asks for the cutoff instead: with 95% and one tail, z = 1.645, so
                   ' 100 + 24.675 = 124.675, which rounds to 124.7 at one decimal.
                   n.Compute1.Checked = True : n.tail1.Checked = True : n.hScroll1.Value = 0.95D
                   n.command10.PerformClick()
                   Assert.Equal(124.7, CDbl(Field(n, "valuer")), 1)    ' 100 + 1.645 * 15
                   n.command10.PerformClick()
                   ' With two tails and still 95%, each side keeps 2.5%, so z = 1.96 and the lower
                   ' cutoff is 100 - 29.4 = 70.6.
                   n.Tail2.Checked = True
                   n.command10.PerformClick()
                   Assert.Equal(70.6, CDbl(Field(n, "valuel")), 1)     ' 100 - 1.96 * 15
                   n.Command11.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Sub TheCommentIsKeptInTheAnnotation()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   main.ANNOTATEtsm.PerformClick()
                   Assert.True(main.Frame1.Visible)
                   main.AnnotationText.Text = "Data from the spring term"
                   main.ANNOTATEtsm.PerformClick()
                   Assert.Equal("Data from the spring term", DrawDeclIOV5.annotation)
               End Sub)
    End Sub

    <Fact>
    Sub AnOptionChosenInTheDialogIsSavedAndReadBack()
        Ui.Run(Sub()
                   ' The flipped option is written with get_putINI(2), overwritten in memory with
                   ' the old value and read back with get_putINI(1), so only a value that went
                   ' through the stored settings can pass.
                   Dim before = enterSolve
                   Ui.Dialog = Sub(f)
                                   Dim r = CType(f, register)
                                   r.TabControl1.SelectedIndex = 1
                                   r.check15.Checked = Not before
                                   r.Button1.PerformClick()
                               End Sub
                   main.OptionsTSM.PerformClick()
                   get_putINI(2)
                   enterSolve = before
                   get_putINI(1)
                   Assert.Equal(Not before, enterSolve)
                   enterSolve = before
                   get_putINI(2)
               End Sub)
    End Sub

    <Fact>
    Sub EmailSupportPutsTheProgramDetailsOnTheClipboard()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 2)
                   main.EMAILSUPPORTtsm.PerformClick()
                   ' LF becomes CRLF, and the CR CRLF that an original CRLF turns into goes back
                   ' to CRLF, so text with either line ending matches.
                   Assert.Contains(" module:Forecasting" & vbCrLf & " submodule:Time Series Analysis", Clipboard.GetText().Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf))
               End Sub)
    End Sub
End Class
