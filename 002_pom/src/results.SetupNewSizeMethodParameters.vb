Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sizes a new problem from the Create dialog and gives its rows and columns their automatic
    ''' names. The row spinner counts only where the module has a row name (genRowName) and the
    ''' column spinner only where it has a column name or a sample size, as in the dialog. Some
    ''' modules add a column or row to the counted ones (weights, supply and demand, sign and
    ''' right-hand side); others have a fixed size. setupdataNAMES then puts in the module's own
    ''' names. h and j return the row and column counts.
    ''' </summary>
    Public Sub setupdataNEW(ByRef h As Integer, ByRef j As Integer)
        Dim r, c, i, k As Integer
        ' Names of the first counted column go to ycname(co + 1).
        Dim co As Integer
        If genRowName <> "" Then r = Create.hScrolls1.Value
        If genColName <> "" Or yext2 = "QUA5" Or yext2 = "WOR2" Then c = createHscrolls2Value
        nrows = r
        ncols = c
        Select Case yext2
            ' setupdataNAMES moves the names one column right to make room for the weights,
            ' rating, cost type or coefficients column.
            Case "FAC0", "WOR1", "DEC5", "BRE1", "FOR3", "LOC1"
                ncols = c + 1
            Case "FOR2"
                ' Column 1 holds the dependent variable.
                ncols = c + 1
                co = 1
            Case "PRD0", "TRA0", "ASS0"
                ' The output row and the $/input column, or the demand row and supply column.
                nrows = r + 1
                ncols = c + 1
            Case "LAY0"
                ' The flow table, a separator row, the distance table with its heading row, and
                ' the fixed room column.
                nrows = 2 * r + 2
                ncols = r + 1
            Case "MAR0"
                ncols = r + 1
            Case "LIN0"
                ncols = c + 2
            Case "MIX0", "INT0"
                ' The last row holds the variable types.
                nrows = r + 1
                ncols = c + 2
            Case "GOA0"
                ' Weight and priority of d+ and d-, the variables, sign and right-hand side.
                ncols = c + 6
                co = 4
            Case "MAT0"
                ncols = c + 6
            Case "WOR2"
                If minmaxtog = 1 Then ncols = 3 Else ncols = c + 1
            Case "QUA5"
                If minmaxtog <> 2 Then ncols = 2
            Case "BRE2"
                nrows = 3
                ncols = 3
            Case "BRE3", "LOC3", "NET1", "NET2"
                ncols = 3
            Case "CAP0", "LOC2", "DEC4", "FOR4", "INV6", "INV8", "SIM0"
                ncols = 2
            Case "NET3"
                ncols = 4
            Case "LOT0"
                ncols = 5
            Case "JOB0"
                If minmaxtog = 2 Then ncols = 2 Else If Krajewski Then ncols = 5 Else ncols = 4
            Case "LOC4", "WOR3", "STA4", "STA5"
                nrows = 2
            Case "STA2"
                ' One cutoff row more when the probability is computed from two cutoffs.
                nrows = 2 + minmaxtog
            Case "STA3", "REL4", "REL5"
                nrows = 3
            Case "REL1", "REL2", "REL3"
                ' Each column is a stage of parallel components: the row spinner counts the
                ' stages and the column spinner the components.
                nrows = If(submodel = 3, 1, c)
                ncols = If(submodel = 2, 1, r)
        End Select
        If yext = "PRO" Then ncols = 17
        If ncols = 0 Then ncols = 1
        ReDim yrname(r + nrows + 20)
        ReDim ycname(c + ncols + 20)
        ReDim f(nrows + 20, 10)
        For i = 1 To r
            yrname(i) = autoName(rNameOption, If(gr <> "", gr, genRowName), Create.text11.Text, Create.Monthlst1.SelectedIndex, i)
        Next i
        For i = 1 To c
            ycname(co + i) = autoName(cNameoption, If(gc <> "", gc, genColName), Create.text12.Text, Create.monthLst2.SelectedIndex, i)
        Next i
        If yext = "TRA" Or yext = "ASS" Then
            yrname(nrows) = "DEMAND"
            ycname(ncols) = "SUPPLY"
        End If
        If yext = "GOA" Then
            ycname(1) = "Wt(d+)"
            ycname(2) = "Prty(d+)"
            ycname(3) = "Wt(d-)"
            ycname(4) = "Prty(d-)"
        End If
        ' Predecessor lists (BAL, PRO) start with the "-" placeholder, as inserted rows do.
        For i = 1 To nrows
            For k = 1 To 7
                f(i, k) = "-"
            Next k
        Next i
        h = nrows
        j = ncols
    End Sub

    ''' <summary>
    ''' The i-th automatic name in naming style style, the Create dialog's option buttons 0 to 5:
    ''' "prefix i", a, b, c..., A, B, C..., i, the month counted from list entry month1 (0, the
    ''' prompt, counts as January) or "other i". Letters after z start again with a number added,
    ''' so the 27th is a1.
    ''' </summary>
    Private Function autoName(ByVal style As Integer, ByVal prefix As String, ByVal other As String, ByVal month1 As Integer, ByVal i As Integer) As String
        Select Case style
            Case 1, 2
                Return Chr(If(style = 1, 97, 65) + (i - 1) Mod 26) & If(i > 26, CStr((i - 1) \ 26), "")
            Case 3
                Return CStr(i)
            Case 4
                Return months((Math.Max(month1, 1) + i + 10) Mod 12 + 1)
            Case 5
                Return Trim(other & " " & CStr(i))
            Case Else
                Return Trim(prefix & " " & CStr(i))
        End Select
    End Function

    ''' <summary>
    ''' Fills the method list (Combo1 in Frames2) for the module and submodel from the lists that
    ''' initialize sets up; PRO lists its models. BAL also gets its task time unit list in
    ''' Frames6. A new problem starts with no method, so setupdata then picks the first entry; a
    ''' problem read from a file gets its stored method selected. Modules without a list leave
    ''' Frames2 disabled.
    ''' </summary>
    Public Sub setupdataMETHODList(ByVal iSetType As Integer)
        Dim list() As String = Nothing
        Dim i, last As Integer
        Combo1.Items.Clear()
        If iSetType = 1 Then method = 0
        If yext = "BAL" Then
            Frames6.Text = "Task time unit"
            ComboTimeUnit.Items.Clear()
            For i = 1 To 3
                ComboTimeUnit.Items.Add(baloption(i))
            Next i
            ComboTimeUnit.SelectedIndex = albtasktimeunit - 1
            Frames6.Enabled = True
        End If
        Select Case yext
            Case "FOR"
                If submodel = 1 Then list = foremethod
            Case "TRA"
                list = transmethod
            Case "LAY"
                list = laymethod
            Case "BAL"
                list = If(Krajewski, albtogKRM, albtog1)
            Case "AGG"
                If submodel = 1 Then list = aggtog
            Case "LOT"
                list = lottog
            Case "JOB"
                list = If(ncols = 2, jobtog2, jobtog)
            Case "SIM"
                list = simtog
            Case "QUA"
                If submodel >= 4 And submodel <= 6 Then list = sqcmethod
            Case "WOR"
                If submodel >= 2 Then list = sqcmethod
            Case "CAP"
                list = capmethod
            Case "PRO"
                list = submenu
        End Select
        If list Is Nothing Then Exit Sub
        ' This edition has five one-machine rules and no third BAL rule.
        last = UBound(list)
        If Krajewski And yext = "JOB" And ncols <> 2 Then last = 5
        For i = 1 To last
            If Not (Krajewski And yext = "BAL" And i = 3) Then Combo1.Items.Add(list(i))
        Next i
        Frames2.Text = "Method"
        Frames2.Enabled = True
        If iSetType = 2 Then
            ' FOR counts its methods from 0, the other modules from 1.
            i = method - 1
            If yext = "FOR" Then i = method
            If Krajewski And yext = "BAL" And method > 3 Then i = i - 1
            Combo1.SelectedIndex = i
        End If
    End Sub

    ''' <summary>
    ''' Takes method from the method list: FOR counts from 0, the other modules from 1, and this
    ''' edition's BAL list skips the third rule. PRO lists its models, so the choice is the
    ''' submodel too. The weighted moving average flag and LOT's user-defined quantities column
    ''' follow at once; the parameter frames and grid columns follow only a change the user makes
    ''' (iStartEdit set).
    ''' </summary>
    Public Sub Combo1Click()
        Dim e As Integer
        Dim m, n As Integer
        If Combo1.SelectedIndex < 0 Then Exit Sub
        method = Combo1.SelectedIndex + 1
        If yext = "FOR" Then method = Combo1.SelectedIndex
        If Krajewski And yext = "BAL" And method > 2 Then method = method + 1
        If yext = "PRO" Then submodel = method
        If yext = "FOR" Then wtdmovavg = If(method = 2, -1, 0)
        If yext = "LOT" Then dataform.Problem.Columns(2).ReadOnly = (method <> 6)
        If Not iStartEdit Then Exit Sub
        Select Case yext
            Case "FOR"
                ' Moving averages show only the data; the smoothing methods and decomposition
                ' hide column 2.
                For e = 1 To dataform.Problem.ColumnCount - 1
                    dataform.Problem.Columns(e).Visible = Not ((method = 1 And e >= 2) Or ((method = 3 Or method = 4 Or method = 9) And e = 2))
                Next e
                Frames4.Enabled = False
                Frames4.Visible = False
                Frames5.Enabled = False
                Frames5.Visible = False
                If method <= 4 Or method = 7 Then frame4set(1)
                dataform.loadDataGrid()
                setFramesSizePosition()
            Case "PRO"
                ' The column captions and columns shown depend on the model.
                setupdataNAMES(2, m, n)
                dataform.projmgtsetcol()
                dataform.Problem.Columns(7).HeaderText = ycname(7)
                dataform.Problem.Visible = True
            Case "SIM"
                ' Method 4 gives each trial a row below the totals row, where its random number
                ' is typed as a percentage in column 1 (a(nrows + 1 + trial, 1)).
                If method = 4 Then
                    ReDim Preserve yrname(Math.Max(UBound(yrname), nrows + 1 + value1))
                    For e = 1 To value1
                        yrname(nrows + 1 + e) = "Random number " & e
                    Next e
                End If
                dataform.Problem.RowCount = nrows + If(method = 4, 1 + value1, 0)
                dataform.loadDataGrid()
        End Select
    End Sub

    ''' <summary>
    ''' The waiting-line input rows. Type 1 names them: model, arrival rate, service rate, number
    ''' of servers, the submodel's extra row (service time deviation, Erlang k, system size or
    ''' population; none for submodels 1, 2 and 5), then the two cost rows, which are named even
    ''' while unused so that switching costs on only adds rows. Type 2 sets the row count in rows
    ''' and nrows, the cost rows included when minmaxtog is 2, and one value column.
    ''' </summary>
    Public Sub waitline_setup(ByVal type As Integer, ByRef rows As Integer)
        Dim base As Integer = 5
        If submodel = 1 Or submodel = 2 Or submodel = 5 Then base = 4
        If type = 1 Then
            ycname(0) = "Parameter"
            ycname(1) = "Value"
            yrname(1) = "Model"
            yrname(2) = "Arrival rate(lambda)"
            yrname(3) = "Service rate(mu)"
            yrname(4) = "Number of servers"
            Select Case submodel
                Case 3
                    yrname(5) = "Standard deviation of service time"
                Case 4
                    yrname(5) = "k for the Erlang-k distribution"
                Case 6, 7
                    yrname(5) = "Maximum system size"
                Case 0, 8, 9
                    yrname(5) = "Population size"
            End Select
            yrname(base + 1) = "Server cost $/time"
            yrname(base + 2) = "Waiting cost $/time"
        Else
            rows = base
            If minmaxtog = 2 Then rows = base + 2
            nrows = rows
            ncols = 1
        End If
    End Sub

    ''' <summary>
    ''' Shows the module's parameter frame Frames4 (scrollTexts1, value1), and Frames5
    ''' (scrollTexts2, value2) where a second parameter is used, with caption, range and decimals.
    ''' INV and JOB keep the caption and values their caller set. Type 1 (a new problem) gives
    ''' the module's default values; otherwise value1 and value2 are shown as they are. FOR
    ''' depends on the method, and a method without a parameter shows no frame.
    ''' </summary>
    Public Sub frame4set(ByVal isettype As Integer)
        Dim c1 As String = Nothing, c2 As String = Nothing
        Dim max1 As Decimal = 99999, max2 As Decimal = 99999
        Dim p1, p2 As Integer
        Dim d1 As Double = value1, d2 As Double = value2
        Select Case yext
            Case "MIX"
                c1 = "Maximum number of iterations"
                c2 = "Maximum level (depth) in procedure"
                d1 = 1000
                d2 = 50
            Case "CAP"
                c1 = "Interest rate"
                max1 = 1
                p1 = 4
            Case "SIM"
                ' The number of trials is the count given on the Create dialog.
                c1 = "Number of trials"
                c2 = "Random number seed (or starting row/column)"
                d1 = createHscrolls2Value
                d2 = 1
            Case "BRE", "LOC"
                c1 = "Volume analysis"
                p1 = 2
            Case "MAR"
                c1 = "Number of transitions"
            Case "NET"
                c1 = "Start node"
                If submodel <> 1 Then c2 = "End node"
            Case "WOR"
                c1 = "Allowance factor (%)"
                max1 = 100
                p1 = 2
            Case "QUA"
                c1 = "Sample size"
                c2 = If(submodel = 5 And resultsOptscale = 1, "Population standard deviation", "Center line (0=use mean)")
                p2 = 4
            Case "DEC"
                c1 = "Hurwicz alpha (coefficient of realism)"
                max1 = 1
                p1 = 2
            Case "LAY"
                c1 = "Cost per unit distance"
                p1 = 2
                d1 = 1
            Case "INV"
                If submodel = 6 Then
                    max1 = 99
                    max2 = 99
                    c2 = Frames5.Text
                End If
            Case "FOR"
                Select Case method
                    Case 1, 2
                        c1 = "Number of periods in the moving average"
                        max1 = nrows
                        d1 = 2
                    Case 3, 4
                        c1 = "Alpha (smoothing constant, 0=best)"
                        max1 = 1
                        p1 = 2
                        d1 = 0
                        If method = 4 Then c2 = "Beta (trend smoothing constant)"
                        max2 = 1
                        p2 = 2
                        d2 = 0
                    Case 7
                        c1 = "# seasons (use 4 for qtrs, 12 for mos, etc.)"
                        max1 = nrows
                        d1 = 4
                    Case Else
                        Exit Sub
                End Select
        End Select
        If isettype = 1 Then
            value1 = d1
            value2 = d2
        End If
        If c1 IsNot Nothing Then Frames4.Text = c1
        scrollSet(scrollTexts1, max1, p1, value1)
        Frames4.Enabled = True
        If c2 IsNot Nothing Then
            Frames5.Text = c2
            scrollSet(scrollTexts2, max2, p2, value2)
            Frames5.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets a parameter spin box to 0 to max with places decimals (step 1, or 0.01 with decimals)
    ''' and shows value, brought into that range.
    ''' </summary>
    Private Sub scrollSet(ByVal nud As NumericUpDown, ByVal max As Decimal, ByVal places As Integer, ByVal value As Double)
        nud.Minimum = 0
        nud.Maximum = max
        nud.DecimalPlaces = places
        nud.Increment = If(places = 0, 1D, 0.01D)
        nud.Value = Math.Min(max, Math.Max(0D, CDec(value)))
    End Sub

    ''' <summary>
    ''' Fits the main window's panels at start-up: the extra data panel to its row of frames, the
    ''' comment box to its frame, and the module tree and BOM to the tree panel.
    ''' </summary>
    Public Sub sizeit()
        pict3height()
        AnnotationText.Height = Frame1.Height - AnnotationText.Top - 4
        TreeView1.Height = PanelTree.Height - TreeView1.Top
        BOM.Height = TreeView1.Height
    End Sub

    ''' <summary>
    ''' Makes the extra data panel just tall enough to show one row of option frames, which are
    ''' all Frames1's height, inside its border.
    ''' </summary>
    Public Sub pict3height()
        extraDataPanel.Height = Frames1.Height + extraDataPanel.Height - extraDataPanel.ClientSize.Height
    End Sub
End Class
