' Builds the data screen for a problem, either freshly created (iSetType 1) or read back from a
' file (iSetType 2), working from shared state such as yext, submodel, method, nrows, ncols and
' the arrays a, yrname and ycname. It first resets window flags, zoom and the annotation frame,
' then maps submodel to a submenu index d so the status bar can show the module and submodel
' names. Only a fresh setup resizes the data array a, clears it and seeds per-module default
' values. After that it sizes dataform.Problem, names, hides and locks columns, positions option
' frames, shows the data or decision-tree form and fits the grid to the window with zoomD. The
' helpers setupdataNEW, setupdataNAMES, setupdataEXTRAdata and setupdataMETHODList run in that
' order, and settingUpProblem stays True until the screen is fully laid out.
Partial Public Class results
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' iSetType 1 starts a new problem and reinitializes a with defaults; iSetType 2 keeps the
    ''' values already read from a file and only rebuilds the screen around them.
    ''' </summary>
    Public Sub setupdata(ByVal iSetType As Integer)

        'iSettype = 1 for initial setup
        'iSettype = 2 for re-reading in an existing data file
        'begin
        Dim bNot2LIN As Boolean
        ' These Object variables are late-bound and reused: k holds a column count, then a width
        ' ratio, then a Boolean for the Excel menu; d holds a submenu index and later a width;
        ' len1 holds a name length and later a row count.
        Dim c, e As Object 'counters
        Dim h, j As Integer
        Dim s As String
        Dim annotText As String
        Dim d, k, len1, f, i As Object
        Dim m As Object
        Dim j1 As Integer
        Dim add2row As Integer
        ' Windows 1 to 7 are marked closed so window tracking starts fresh for the new problem.
        For i = 1 To 7
            windowIsOpen(i) = False
        Next i
        ' settingUpProblem is cleared only after the grid, frames and zoom have been set up at the
        ' end of this routine.
        settingUpProblem = True
        readytoload = False
        graphout.grZoom.Value = 100 'reset zoom to 100%
        frmDecTree.grDecZoom.Value = 100 'reset zoom to 100% on decision tree
        extraDataPanel.Visible = True
        dataHasBeenModified = False
        output1.Label1.Text = ""
        ' Under Krajewski a new MAT problem closes any open mrpKRM window; it is shown again
        ' further down for MAT.
        If iSetType = 1 And yext = "MAT" And Krajewski = True Then
            If mrpKRM.Visible = True Then mrpKRM.Close()
        End If
        'enable inputting of submodel number if appropriate
        setMaxDecimal()

        ' A new problem has no file name and no annotation text; a re-read keeps both.
        If iSetType = 1 Then fName = ""
        If iSetType = 1 Then AnnotationText.Text = ""

        Frame1.Visible = False

        FIXEDtsm.Checked = [fixed]


        ' When re-reading, the annotation frame shows only if the file carried annotation text;
        ' otherwise the frame shows with the current annotation.
        If iSetType = 2 And annotation = "" Then
            Frame1.Visible = False
        Else
            Frame1.Visible = True
            AnnotationText.Text = annotation
        End If
        ' This runs after the previous block, so a new problem always ends with annotation, its
        ' text box and its frame cleared, whatever that block set.
        If iSetType = 1 Then
            annotation = ""
            AnnotationText.Text = ""
            Frame1.Visible = False
        End If


        rows_inserted = 0
        cols_inserted = 0
        extraDataPanel.Visible = True
        ' annotText starts as the annotation and is replaced by the submodel name without its
        ' first character when it begins with "&".
        annotText = annotation


        'make up submodel name if needed
        iStartEdit = False
        ' Maps submodel to d, the index into submenu that names the submodel. Branches jump to
        ' menucheck0 to use d as is, or to menucheck1, which sets bNot2LIN and calls
        ' setModuleSubmenu32 first; branches with no jump also reach menucheck0. Example: Render
        ' with "LOC" and submodel 4 gives d = 3, while submodel 2 takes menucheck1.
        If submodel > 0 Then
            d = submodel
            ' d was just set from submodel, which is above zero here, so this test holds.
            If d >= 0 Then
                If Render = True Or Krajewski = True Then
                    If Render = True Then
                        Select Case yext
                            Case "LOC"
                                If submodel = 1 Then
                                    GoTo menucheck0
                                ElseIf submodel = 2 Then
                                    GoTo menucheck1
                                ElseIf submodel >= 3 Then
                                    d = d - 1
                                End If
                            Case "WAI"
                                If submodel = 1 Then
                                    GoTo menucheck0
                                ElseIf submodel = 2 Then
                                    GoTo menucheck0
                                ElseIf submodel = 5 Then
                                    d = 3
                                    GoTo menucheck0
                                ElseIf submodel = 8 Then
                                    ' submodel itself becomes 9, so every later test of submodel,
                                    ' including the WAI defaults and row counts, treats this
                                    ' problem as submodel 9.
                                    submodel = 9
                                    d = 4
                                    GoTo menucheck0
                                ElseIf submodel = 9 Then
                                    d = 4
                                    GoTo menucheck0
                                Else
                                    GoTo menucheck1
                                End If
                            ' Render INV: submodels 1 and 2 keep d; 5 to 11 move down by two (5
                            ' gives 3, 11 gives 9); 3, 4 and anything above 11 take menucheck1.
                            Case "INV" 'set module submenu since both test and text problems are selected from the menus
                                If submodel = 1 Then
                                    GoTo menucheck0
                                ElseIf submodel = 2 Then
                                    GoTo menucheck0
                                ElseIf submodel = 5 Then
                                    d = 3
                                    GoTo menucheck0
                                ElseIf submodel = 6 Then
                                    d = 4
                                    GoTo menucheck0
                                ElseIf submodel = 7 Then
                                    d = 5
                                    GoTo menucheck0
                                ElseIf submodel = 8 Then
                                    d = 6
                                    GoTo menucheck0
                                ElseIf submodel = 9 Then
                                    d = 7
                                    GoTo menucheck0
                                ElseIf submodel = 10 Then
                                    d = 8
                                    GoTo menucheck0
                                ElseIf submodel = 11 Then
                                    d = 9
                                    GoTo menucheck0
                                Else
                                    GoTo menucheck1
                                End If
                            ' Render QUA sets nothing, so d stays equal to submodel.
                            Case "QUA"
                        End Select
                    ElseIf Krajewski = True Then
                        Select Case yext
                            Case "WAI"
                                ' Krajewski WAI: submodels 6, 7 and 8 take menucheck1; all others
                                ' keep d equal to submodel.
                                Select Case submodel
                                    Case 6, 7, 8
                                        GoTo menucheck1
                                    Case Else
                                        GoTo menucheck0
                                End Select

                            Case "LOC"
                                If submodel = 1 Then
                                    GoTo menucheck0
                                ElseIf submodel = 2 Then
                                    GoTo menucheck1
                                ElseIf submodel >= 3 Then
                                    d = d - 1
                                End If
                            ' Under Krajewski every INV submodel goes to menucheck0 with d equal
                            ' to submodel.
                            Case "INV"
                                GoTo menucheck0
                            Case "INV"
                                If submodel = 1 Then
                                    GoTo menucheck0
                                ElseIf submodel = 2 Then
                                    GoTo menucheck0
                                ElseIf submodel = 5 Then
                                    d = 3
                                    GoTo menucheck0
                                ElseIf submodel = 6 Then
                                    d = 4
                                    GoTo menucheck0
                                ElseIf submodel = 7 Then
                                    d = 5
                                    GoTo menucheck0
                                ElseIf submodel = 8 Then
                                    d = 6
                                    GoTo menucheck0
                                ElseIf submodel = 9 Then
                                    d = 7
                                    GoTo menucheck0
                                ElseIf submodel = 10 Then
                                    d = 8
                                    GoTo menucheck0
                                ElseIf submodel = 11 Then
                                    d = 9
                                    GoTo menucheck0
                                Else
                                    GoTo menucheck1
                                End If
                            ' Krajewski DEC: 3 maps to 2 and 5 maps to 3; 2 and 4 take menucheck1;
                            ' any other value keeps d.
                            Case "DEC"
                                If submodel = 3 Then
                                    d = 2
                                ElseIf submodel = 2 Or submodel = 4 Then
                                    GoTo menucheck1
                                ElseIf submodel = 5 Then
                                    d = 3
                                End If
                            ' Krajewski QUA: 2 takes menucheck1, 3 maps to 2, and the rest
                            ' subtract three, so submodel 5 gives 2 while submodel 1 gives -2,
                            ' which fails the range test below and leaves submodname unchanged.
                            Case "QUA"
                                If submodel = 2 Then
                                    GoTo menucheck1
                                ElseIf submodel = 3 Then
                                    d = submodel - 1
                                Else
                                    d = submodel - 3
                                End If
                            ' Krajewski AGG: submodel 1 takes menucheck1; any other submodel uses
                            ' submenu entry 1.
                            Case "AGG"
                                If submodel = 1 Then
                                    GoTo menucheck1
                                Else 'aggregate planning
                                    d = 1
                                End If
                        End Select
                    End If
                End If
' menucheck0 jumps past menucheck1, so bNot2LIN stays False; menucheck1 sets it True, calls
' setModuleSubmenu32 with True and then falls into resubset1.
menucheck0:
                GoTo resubset1

menucheck1: 'set module submenu
                bNot2LIN = True
                setModuleSubmenu32(True, False, d)

resubset1:
                ' On the menucheck1 path setModuleSubmenu32 is called again with False, and
                ' submodname is saved and restored around that call, so the name it leaves behind
                ' is discarded.
                If bNot2LIN Then
                    s = submodname
                    setModuleSubmenu32(False, False, d)
                    submodname = s
                ElseIf d >= 0 And d <= UBound(submenu) Then

                    ' Book 2 QUA reorders the index: 1 to 3 become 5 to 7 and 4 to 7 become 1 to
                    ' 4, so d = 2 reads submenu(6); 0 and values above 7 are unchanged.
                    If booknumber = 2 And yext = "QUA" Then
                        Select Case d
                            Case 1
                                d = 5
                            Case 2
                                d = 6
                            Case 3
                                d = 7
                            Case 4
                                d = 1
                            Case 5
                                d = 2
                            Case 6
                                d = 3
                            Case 7
                                d = 4
                        End Select
                    End If

                    submodname = submenu(d)
                End If
                ' len1 is the name length here; a name of length 6 leaves its last 5 characters in
                ' annotText when the annotation starts with "&".
                len1 = Len(submodname)
                If len1 > 0 Then
                    If leftx(annotText, 1) = "&" Then annotText = rightx(submodname, len1 - 1)
                    statBar1Caption = modname & "/" & submodname
                    StatusBarLabel1.Text = statBar1Caption
                End If
            End If
        End If
        StatusBarLabel2.Text = "Data Screen"

        ' All ten option frames are hidden and disabled; later steps re-enable only the frames a
        ' module needs.
        Frames0.Enabled = False
        Frames0.Visible = False
        Frames1.Enabled = False
        Frames1.Visible = False
        Frames2.Enabled = False
        Frames2.Visible = False
        frames3.Enabled = False
        frames3.Visible = False
        Frames4.Enabled = False
        Frames4.Visible = False
        Frames5.Enabled = False
        Frames5.Visible = False
        Frames6.Enabled = False
        Frames6.Visible = False
        Frames7.Enabled = False
        Frames7.Visible = False
        frames8.Enabled = False
        frames8.Visible = False
        Frames9.Enabled = False
        Frames9.Visible = False


        addcol = 0

        ' yext2 joins the module code and submodel number, with "0" when submodel is 0; INV with
        ' submodel 10 gives "INV10". Trim is needed because Str puts a leading space before
        ' positive numbers.
        yext2 = yext
        If submodel <> 0 Then
            yext2 = yext & Trim(Str(submodel))
        Else
            yext2 = yext & "0"
        End If
        ' addtoprow adds one extra row for these codes and is used in the array bounds, the grid
        ' row count and the default-fill loop below.
        Select Case yext2
            Case "CAP0", "LIN0", "INT0", "MIX0", "DEC1", "DEC2", "FOR3"
                addtoprow = 1
            Case Else
                addtoprow = 0
        End Select
        ' genColName is cleared for QUA except submodel 5 with option11 unchecked, which keeps its
        ' current value.
        If yext = "QUA" Then
            If submodel <> 5 Then
                genColName = ""
            Else
                If Create.option11.Checked = True Then
                    genColName = ""
                End If
            End If
        End If



        'number data rows
        If iSetType = 1 Then
            ' Only a new problem runs setupdataNEW and resets zoom to 1; a re-read keeps zoomD
            ' unless it lies outside 0.5 to 1.5.
            setupdataNEW(h, j)
            zoomD = 1

        End If
        If (zoomD < 0.5 Or zoomD > 1.5) Then zoomD = 1
        setupdataNAMES(iSetType, h, j)

        ' krmItemDes is reallocated on every MAT setup, re-reads included; the other krm arrays
        ' are reallocated only for a new problem. ReDim without Preserve discards their earlier
        ' contents.
        If yext = "MAT" Then
            ReDim krmItemDes(100)
        End If
        If iSetType = 1 Then
            If yext = "MAT" Then
                ReDim krmPolicy(20)
                ReDim krm(20, 26)
                ReDim krmUsage(20, 20)
            End If
            If yext <> "SIM" Then
                ' a gets 15 spare rows and 10 spare columns beyond h + addtoprow and j, and SIM
                ' gets 100 spare rows; for example, h = 5, addtoprow = 1 and j = 3 give a(21, 13).
                ReDim a(h + addtoprow + 15, j + 10)
            Else
                ReDim a(h + addtoprow + 100, j + 10) 'for batching elements
            End If
            'initialize to zero
            For i = 0 To UBound(a, 1)
                For e = 0 To UBound(a, 2)
                    a(i, e) = 0
                Next e
            Next i

            ' These defaults index with nrows and ncols, so those must already hold the new
            ' problem's size; ASS sets its last column and last row to 1.
            If yext = "ASS" Then
                For c = 1 To nrows
                    a(c, ncols) = 1
                Next c
                For e = 1 To ncols
                    a(nrows, e) = 1
                Next e
            End If

            ' BRE submodels 1 and 2 put 1 in the first row and 2 in every following row of column
            ' 1.
            If yext = "BRE" And submodel < 3 Then
                a(1, 1) = 1
                For c = 2 To nrows
                    a(c, 1) = 2
                Next c
            End If

            ' WOR submodel 1 puts 100 in column 1 of every row, or 1 under Krajewski.
            If yext = "WOR" And submodel = 1 Then
                For c = 1 To nrows
                    a(c, 1) = 100
                    If Krajewski = True Then a(c, 1) = 1
                Next c
            End If
            If yext2 = "DEC2" Then
                a(0, 2) = 1
            End If
            If yext = "LOC" And submodel < 4 Then
                For c = 1 To nrows
                    a(c, 1) = 1
                Next c
            End If

            If yext = "FAC" Then
                For c = 1 To nrows
                    a(c, 1) = 1
                Next c
            End If

            ' a(1, 1) records submodel after any remapping above, and the listed submodels also
            ' get a(4, 1) = 1.
            If yext = "WAI" Then
                a(1, 1) = submodel
                Select Case submodel
                    Case 1, 2, 3, 4, 6, 8
                        a(4, 1) = 1
                End Select
            End If

            ' LEA always uses five rows; h is also forced to 5 further down.
            If yext = "LEA" Then
                nrows = 5
                a(2, 1) = 1
            End If
            If yext2 = "INV2" Then

            ElseIf yext2 = "INV5" Then
                For c = 6 To nrows
                    a(c, 2) = 999999
                    a(c, 1) = 1
                    a(nrows, 2) = 999999
                Next c
            ElseIf yext2 = "INV10" Then
                For c = 6 To nrows
                    a(c, 2) = 0
                    a(c, 1) = 0
                Next c
            ElseIf yext2 = "INV4" Then
                a(5, 1) = 250

            ElseIf yext2 = "INV8" Then
                a(4, 1) = 1

            End If

            ' MAT starts each item row with 1 in column 2, and a(1, 3) = 1.
            If yext = "MAT" And iSetType = 1 Then
                For c = 1 To nrows
                    a(c, 2) = 1
                Next
                a(1, 3) = 1
            End If

            If yext2 = "QUA1" Then
                a(3, 1) = 1
                a(4, 1) = 1
            End If


            If yext = "MIX" Then
                For e = 1 To ncols
                    a(nrows, e) = 1
                Next e
            End If

        End If

        ' DEC2 values are written on both setup types, so a re-read file also gets a(0, 2) and
        ' a(1, 1) set to 1 over whatever it held.
        If yext2 = "DEC2" Then
            a(0, 2) = 1
            a(1, 1) = 1
        End If

        setupdataEXTRAdata(iSetType)
        'set number of columns
        'set number of data columns
        If yext <> "INV" Then
            j = ncols
            h = nrows
        End If
        ' QUA submodel 5 with option13 checked and more than one row uses a single data column.
        If yext = "QUA" And submodel = 5 And Create.option13.Checked = True And h > 1 Then
            j = 1
            ncols = 1
        End If
        ' For FOR1, j becomes 2 when method is 5 and 1 otherwise; nload is forced to 4 further
        ' down anyway. FOR2 reduces the shared ncols by one after j was copied from it, so j keeps
        ' one more column than ncols.
        If yext2 = "FOR1" Then
            h = nrows
            j = 4
            If method <> 5 Then
                j = 1
            Else
                j = 2
            End If
            nload = j
        ElseIf yext2 = "FOR2" Then
            ncols = ncols - 1
        ElseIf yext2 = "FOR4" Then
            ncols = 2
            j = 2
        End If

        If yext2 = "INV6" Then
            h = nrows
            j = 2
        ElseIf yext2 = "INV7" Then
            h = nrows
            j = 1
        ElseIf yext2 = "INV8" Then
            h = nrows
            j = 2
        ElseIf yext2 = "INV9" Then
            h = nrows
            j = 1
        End If

        ' LAY data holds a flow table; m = (nrows - 2) / 2 and j = m + 1, so nrows 10 gives m = 4
        ' and j = 5, and column 5 becomes the fixed room or location column.
        If yext = "LAY" Then
            m = (nrows - 2) / 2
            j = m + 1
            yrname(j) = "Fixed room"
            If booknumber = 5 Then
                yrname(j) = "Fixed Location"
            End If
            ycname(j) = ""
            yrname(0) = "Flow Table"
            ycname(0) = "Flow Table"
            If Krajewski = True Then
                yrname(0) = "Closeness Matrix"
                ycname(0) = "Closeness Matrix"
            End If
        End If
        If yext = "LEA" Then h = 5
        If yext = "LOT" Then j = 5
        If yext = "BAL" Then
            j = 7
            ncols = 7
        End If

        If yext = "BRE" And submodel = 3 Then
            j = 3
            ncols = 3
        End If



        ' nload is the last column index made visible when the columns are shown further down: ASS
        ' shows one fewer, LOT stops at 2, FOR1 at 4, and LIN, MIX and INT at ncols + 1.
        nload = j
        If yext = "ASS" Then nload = j - 1
        If yext = "LOT" Then nload = 2
        If yext = "FOR" And submodel = 1 Then nload = 4

        If yext = "LIN" Or yext = "MIX" Or yext = "INT" Then
            nload = ncols + 1
        End If

        ' A nonzero fixedcolheadings gives the grid a header row named from ycname; subrow = 1
        ' then removes one row from the grid row count.
        fixedcolheadings = 0
        subrow = 0
        Select Case yext
            Case "WOR"
                fixedcolheadings = 2
                subrow = 1

            Case "CAP"
                fixedcolheadings = 2
                subrow = 1

            Case "STA"
                fixedcolheadings = 2
                subrow = 1

            Case "DEC"
                If submodel = 2 Or submodel = 4 Or submodel = 5 Then
                    'leave different sub-row out of the colheading rows
                    fixedcolheadings = 2
                    subrow = 1
                End If
            Case "HJW"
                fixedcolheadings = 2
                subrow = 1

            Case "BRE"
                If submodel = 2 Then
                    fixedcolheadings = 2
                    subrow = 1
                End If
                If submodel = 3 Then
                    fixedcolheadings = 2
                    subrow = 1
                End If
            Case "LOC"
                If submodel = 2 Or submodel = 3 Then
                    fixedcolheadings = 2
                    subrow = 1
                End If

            Case "LAY"
                fixedcolheadings = 2
                subrow = 1

            Case "BAL"
                fixedcolheadings = 2
                subrow = 1

            Case "WAI"
                fixedcolheadings = 2
                subrow = 1

            Case "REL"
                fixedcolheadings = 2
                subrow = 1

            Case "LEA"
                fixedcolheadings = 2
                subrow = 1

            Case "AGG"
                fixedcolheadings = 3
                subrow = 1

            Case "INV"
                fixedcolheadings = 2
                subrow = 1

            Case "MAT"
                fixedcolheadings = 2
                subrow = 1

            Case "LOT"
                fixedcolheadings = 2
                subrow = 1

            Case "JOB"
                If minmaxtog = 1 Then
                    If Krajewski Then fixedcolheadings = 3 Else fixedcolheadings = 2
                    subrow = 1
                End If


            Case "CPM", "PRO"
                fixedcolheadings = 2
                subrow = 1

            Case "QUA"
                fixedcolheadings = 2
                subrow = 1

            Case "SIM"
                fixedcolheadings = 2
                subrow = 1

            Case "NET"
                fixedcolheadings = 2
                subrow = 1

            Case "MAR"
                fixedcolheadings = 2
                subrow = 1
        End Select

        ' AGG needs at least nine rows; add2row pads the count, so h = 6 gives add2row = 3.
        Select Case yext
            Case "AGG"
                minrows = 9
            Case Else
                minrows = 0
        End Select
        add2row = 0
        If h < minrows Then add2row = minrows - h

        ' k counts columns as j plus the label column and len1 counts grid rows. For AGG with h =
        ' 6, addtoprow 0, subrow 1 and add2row 3, len1 = 8. ASS drops one of each, PRO always uses
        ' 17 columns, WAI uses one column with 4 or 5 rows, and GOA drops one column.
        k = j + 1 'number of Problem columns
        len1 = h + addtoprow - subrow + add2row           'number of Problem rows
        If yext = "ASS" Then
            k = k - 1
            len1 = len1 - 1
        End If
        If yext = "PRO" Then k = 17

        f = dataform.Problem.Columns.Count
        If yext = "WAI" Then
            k = 1
            Select Case submodel
                Case 1, 2, 5
                    len1 = 4
                Case Else
                    len1 = 5
            End Select
        End If
        If yext = "GOA" Then k = k - 1

        ' The grid is rebuilt with len1 rows and k columns before the method list is filled.
        ssCreate(dataform.Problem, len1, k)
        ssSetGridSizes(dataform.Problem, 1, 0, 0)

        setupdataMETHODList(iSetType)

        ' WAI rebuilds the grid again with h rows and two columns named Parameter and Value,
        ' replacing the one-column grid made above.
        If yext = "WAI" Then
            waitline_setup(1, h)
            waitline_setup(2, h)
            ssCreate(dataform.Problem, h, 2)
            dataform.Problem.Columns(0).Name = "Parameter"
            dataform.Problem.Columns(1).Name = "Value"
        End If

        iStartEdit = False
        ' Setting Combo1.SelectedIndex raises its change event, so yrname(1) is saved and restored
        ' around it. DoEvents lets the hidden data form process pending messages first.
        If yext = "PRO" Then
            Dim temp20 As String
            temp20 = yrname(1)
            dataform.Visible = False
            System.Windows.Forms.Application.DoEvents()
            Combo1.SelectedIndex = submodel - 1 'this resets the method variable
            yrname(1) = temp20
        End If
        ' Under Krajewski, BAL methods above 2 are shifted up by one, so method 3 becomes 4.
        If Krajewski = True And yext = "BAL" And method > 2 Then
            method = method + 1
        End If
        ' Outside FOR1, columns 0 to nload are made visible only when nload is below the column
        ' count. LIN and MIX first step back one, so LIN with ncols 4 shows columns 0 to 4.
        If yext2 <> "FOR1" Then
            If yext = "LIN" Or yext = "MIX" Or yext = "PRO" Then nload = nload - 1
            If nload < dataform.Problem.ColumnCount Then
                For e = 0 To nload
                    dataform.Problem.Columns(e).Visible = True
                Next e
            End If

        Else
            ' FOR1 picks the last visible column nend from method, grows the grid if needed, then
            ' hides column 2 for methods 3, 4 and 9, so method 4 shows columns 0, 1 and 3.
            Select Case method
                Case 0, 1, 5, 7, 8
                    nend = 1
                Case 2, 3, 6
                    nend = 2
                Case 4 'CPM
                    nend = 3
                Case 9
                    nend = 3
            End Select
            ' The grid has columns 0 to 2 here; methods 4 and 9 show column 3 as well.
            If dataform.Problem.ColumnCount < nend + 1 Then dataform.Problem.ColumnCount = nend + 1
            For e = 0 To nend
                dataform.Problem.Columns(e).Visible = True
            Next e

            If method = 3 Or method = 4 Or method = 9 Then
                dataform.Problem.Columns(2).Visible = False
            End If
        End If

        ' Under Render, JOB with minmaxtog 1 hides column 4.
        If yext = "JOB" And minmaxtog = 1 And Render = True Then
            dataform.Problem.Columns(4).Visible = False
        End If


        ' With a header row, column Names come from ycname (from yrname for LAY, whose rows and
        ' columns share names) and the header matches the height of row 0. BAL first overwrites
        ' ycname(1) with the time-unit text. Without a header row, names are cleared and the
        ' header height is fixed at 20.
        If fixedcolheadings > 0 Then
            dataform.Problem.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            For e = 0 To dataform.Problem.ColumnCount - 1
                If yext <> "LAY" Then
                    If yext = "BAL" Then
                        On Error Resume Next
                        ycname(1) = ComboTimeUnit.Text
                    End If
                    dataform.Problem.Columns(e).name = ycname(e)
                    dataform.Problem.ColumnHeadersHeight = dataform.Problem.Rows(0).Height
                Else
                    dataform.Problem.Columns(e).name = yrname(e)
                End If
                dataform.Problem.Columns(e).readonly = False
            Next e
        Else
            dataform.Problem.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            For e = 0 To dataform.Problem.ColumnCount - 1
                dataform.Problem.Columns(e).name = "" 'delete the column names
                dataform.Problem.ColumnHeadersHeight = 20
                dataform.Problem.Columns(e).readonly = False
            Next e
        End If
        m = 0
        Select Case yext
            Case "LEA"
                m = 1.25
            Case "MAT"
                m = 0.65
            Case "AGG"
                m = 0.85
            Case "GOA"
                m = 0.85
            Case "PRO"
                m = 0.85
            Case "MAR"
                m = 0.85
            Case "ASS"
                m = 0.85
            Case "BAL" 'balance line
                m = 0.9
        End Select
        ' PRO runs projmgtsetcol with iStartEdit set, and yrname(1) is protected around it as in
        ' the earlier method reset.
        If yext = "PRO" Or yext = "BAL" Then
            Dim temp20 As String
            temp20 = yrname(1)
            iStartEdit = True
            If yext = "PRO" Then dataform.projmgtsetcol()
            yrname(1) = temp20

        End If

        Select Case yext
            Case "JOB"
                If ncols = 4 Then
                    For e = 2 To 4
                    Next e
                End If
            Case "MAT"

            Case "LAY"
                For e = 10 To 17        'of space=1 characters wide

                Next e
            Case "QUA"
                Select Case submodel
                    Case 4, 6

                End Select

        End Select
        If yext = "GOA" Then
            For e = 1 To 4 ' of space=1 characters wide

            Next e
        End If

        ' Column widths are set once the column names and visibility are final.
        dataform.setColumnWidths()

        ' For new LIN, INT, MIX and GOA problems, column ncols - 1 of rows 1 to h + addtoprow gets
        ' a default code: 1, or 3 when minmaxtog is 2, and 2 for GOA.
        For c = 1 To h + addtoprow
            If iSetType = 1 Then
                s = yext
                If yext = "QUA" And submodel > 3 And submodel < 7 Then s = ""
            End If
            If yext = "LIN" Or yext = "INT" Or yext = "MIX" Or yext = "GOA" Then
                If iSetType = 1 Then
                    a(c, ncols - 1) = 1
                    If minmaxtog = 2 Then a(c, ncols - 1) = 3
                    If yext = "GOA" Then a(c, ncols - 1) = 2
                End If
            End If
        Next c
        If yext = "LIN" Or yext = "INT" Or yext = "MIX" Or yext = "GOA" Or yext = "QUA" Then
        End If

        toolbarEnable32(3) 'show-new-data

        dataform.lblTitle.Text = yptitle

        ' Combo1 follows method: a new problem with method 0 selects index 0; otherwise index
        ' method - 1, except FOR, which uses method directly, so method 3 selects index 2, or 3
        ' for FOR. SIM turns Frames2 off when neither Render nor Taylor is set.
        If Frames2.Enabled = True Then
            If iSetType = 1 And method = 0 Then
                Combo1.SelectedIndex = 0
            Else
                If yext <> "FOR" Then
                    Combo1.SelectedIndex = method - 1 'First use should be 0, then 1, 2 etc.
                Else
                    Combo1.SelectedIndex = method
                End If
            End If
            If yext = "SIM" And Render = 0 And Taylor = 0 Then Frames2.Enabled = False
        End If

        'need cases for local methods for Frames2

        Select Case yext
            Case "BRE"
            Case Else

        End Select
        ' BAL places its cycle-time frame 50 units to the right of Frames2 at the same top, and a
        ' new problem starts both cycle fields at "0".
        If yext = "BAL" Then
            frames3.Enabled = True
            frameMove(frames3, Frames2.Left + Frames2.Width + 50, Frames2.Top)
            frames3.Text = "Cycle time computation"
            If iSetType = 1 Then
                cycleText1.Text = "0"
                Cycletext2.Text = "0"
            End If
        End If
        ' frames8 stays off except for Krajewski PRO submodel 3, where frames8 and Frames9 are
        ' enabled and chained to the right of Frames2.
        frames8.Enabled = False
        If yext = "PRO" And submodel = 3 And Krajewski = True Then
            frames8.Enabled = True
            frameMove(frames8, Frames2.Left + Frames2.Width + 50, Frames2.Top)
            Frames9.Enabled = True
            frameMove(Frames9, frames8.Left + frames8.Width + 50, frames8.Top)
        End If

        ' pict3height runs only when there is no annotation text.
        If annotation <> "" Then
        Else
            pict3height()
        End If

        noProblemLoop = False

        dataform.Problem.Visible = True
        Select Case yext

            ' The Step commands are enabled for LIN always and for TRA only when licensed; their
            ' text is reset to "Step" so each press toggles.
            Case "TRA", "LIN" 'traveling salesman
                If licensed = True Or yext = "LIN" Then
                    STEPTSM.Enabled = True
                    stepTSB.Enabled = True
                    firsttimethru = True
                    STEPTSM.Text = "Step" 'this makes it work like a toggle
                    stepTSB.Text = "Step" 'this makes it work like a toggle
                End If

            Case Else
                STEPTSM.Enabled = False
                stepTSB.Enabled = False
        End Select
        ' Every column after the label column is right-aligned.
        For e = 1 To dataform.Problem.ColumnCount - 1
            dataform.Problem.Columns(e).defaultcellstyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next e
        ' BRE2 makes column 1 left-aligned and read-only. LIN, INT, MIX and GOA left-align the
        ' code column ncols - 1, and all but GOA also lock column ncols + 1 and make it twice as
        ' wide as column 1.
        If yext2 = "BRE2" Then
            dataform.Problem.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dataform.Problem.Columns(1).ReadOnly = True
        ElseIf yext = "LIN" Or yext = "INT" Or yext = "MIX" Or yext = "GOA" Then
            dataform.Problem.Columns(ncols - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            If yext <> "GOA" Then
                dataform.Problem.Columns(ncols + 1).ReadOnly = True
                dataform.Problem.Columns(ncols + 1).Width = 2 * dataform.Problem.Columns(1).Width
            End If

        End If
        ' These modules lock the label column 0, and LOT and AGG lock fixed computed columns by
        ' index.
        If yext = "INV" And submodel < 6 Then dataform.Problem.Columns(0).ReadOnly = True
        If yext = "LEA" Then dataform.Problem.Columns(0).ReadOnly = True
        If yext = "QUA" And (submodel <= 3 Or submodel = 7) Then dataform.Problem.Columns(0).ReadOnly = True
        If yext = "STA" And submodel >= 2 Then dataform.Problem.Columns(0).ReadOnly = True
        If yext = "LOT" Then
            dataform.Problem.Columns(3).ReadOnly = True
            dataform.Problem.Columns(4).ReadOnly = True
        End If
        If yext = "AGG" Then
            dataform.Problem.Columns(5).ReadOnly = True
            dataform.Problem.Columns(6).ReadOnly = True
        End If
        If yext = "REL" Then dataform.Problem.Columns(0).ReadOnly = True
        If yext = "WAI" Then
            dataform.Problem.Columns(0).ReadOnly = True
            dataform.Problem.Columns(0).Width = 1.2 * dataform.Problem.Columns(0).Width
        End If
        ' FOR1 with method 1 hides columns 2 onward, after the visibility steps above had shown
        ' them.
        If yext = "FOR" And submodel = 1 Then
            If method = 1 Then
                For e = 2 To dataform.Problem.ColumnCount - 1
                    dataform.Problem.Columns(e).Visible = False
                Next e
            End If
        End If
        ' FOR3 sets row 0, columns 2 to ncols, to 1 on both setup types, so a re-read file gets
        ' these values too.
        If yext = "FOR" And submodel = 3 Then
            For e = 2 To ncols
                a(0, e) = 1
            Next e
        End If
        Select Case yext
            Case "INV"

            Case "STA"

            Case "QUA"
        End Select
        ' DEC submodel 3 uses the tree form in place of the grid, and this edition's MAT shows
        ' mrpKRM beside the grid for its two lot-size options.
        If yext = "DEC" And submodel = 3 Then
            frmDecTree.Show()
            Call frmDecTree.resetTree()
        Else
            dataform.Text = "Data"
            dataform.WindowState = FormWindowState.Maximized
            iStartEdit = True
            Dim temp20 As String
            temp20 = yrname(1)
            dataform.Hide()
            yrname(1) = temp20
            dataform.WindowState = FormWindowState.Maximized
            dataform.Show()
            dataHasBeenModified = False
            iStartEdit = True
        End If
        ' Under Krajewski MAT also shows mrpKRM and sets currentItem from method.
        If (leftx(yext, 3) = "MAT" And Krajewski = True) Then mrpKRM.Show() : currentItem = method
        'set window size, position and initialize spreadsheet and grid
        If yext = "MAT" And option3d11.Checked = True Then
            If Me.WindowState = FormWindowState.Maximized Then
                Dim scrn As Screen
                scrn = Screen.PrimaryScreen
                Me.WindowState = FormWindowState.Normal
            End If
        End If


        ' MAT replaces the module tree with an indented bill-of-materials tree built by
        ' buildTree2(0).
        If yext = "MAT" Then
            BOM.Top = TreeView1.Top
            BOM.Visible = True
            Label1.Text = "Indented BOM"
            buildTree2(0)
        Else
            BOM.Visible = False
            Label1.Text = "Module tree"
        End If

        ' The starting cell is chosen per module; Item takes the column index first, so Item(2, 1)
        ' is column 2 of row 1.
        If yext = "BRE" And submodel = 1 Then
            dataform.Problem.CurrentCell = dataform.Problem.Item(2, 1)
        End If
        If yext = "BRE" And submodel = 2 Then
            dataform.Problem.CurrentCell = dataform.Problem.Item(2, 0)
        End If
        If yext = "LEA" Then
            dataform.Problem.CurrentCell = dataform.Problem.Item(1, 1)
        End If
        If yext = "WAI" Then

            dataform.Problem.CurrentCell = dataform.Problem.Item(1, 1)
        End If

        ' DoEvents lets the layout settle before totalWidthss measures the grid width into j1.
        System.Windows.Forms.Application.DoEvents()
        j1 = totalWidthss(dataform.Problem, 1)
        k = Me.Width
        If TreeView1.Visible = True Then k = Me.Width - TreeView1.Width
        If (dataform.Problem.Width + 50) >= k Then
        End If

        dataform.Problem.ScrollBars = ScrollBars.Both ' This sets scroll bars automatically
        ' Auto-fit runs only at zoom 1. k is the available width (less the tree panel) divided by
        ' the grid width; when k is below 1, zoom becomes the larger of k and a per-module floor
        ' f. With 900 available and a 1200-wide LIN grid, k = 0.75 and zoom is 0.75; at 1800 wide,
        ' k = 0.5 and the floor 0.7 is used.
        If zoomD = 1 Then
            d = Me.Width
            If PanelTree.Visible = True Then d = d - PanelTree.Width

            k = d / j1
            If k < 1 Then
                Select Case yext
                    Case "DEC"
                        f = 0.75
                    Case "GAM" 'greek alphabet
                        f = 0.7
                    Case "GOA"
                        f = 0.7
                    Case "INT"
                        f = 0.7
                    Case "LIN"
                        f = 0.7
                    Case "MAT"
                        f = 1
                    Case "MIX"
                        f = 0.7
                    Case "LAY" 'layout
                        f = 0.7
                    Case "PRO"
                        f = 0.9
                    Case "TRA" 'traveling salesperson
                        f = 0.9
                    Case Else
                        f = 0.8
                End Select


                If k > f Then
                    zoomD = k
                Else
                    zoomD = f
                End If
            End If
        End If

        ' squeeze2 applies zoomD to the grid, and the modified flag is cleared again afterwards.
        squeeze2(dataform.Problem, 0, zoomD)
        dataHasBeenModified = False
        StatusBarLabel2.Text = "Data Screen"

        ' Krajewski AGG clears bNot2LIN so no warning is shown; otherwise the warning appears only
        ' for a file re-read along the menucheck1 path.
        If Krajewski = True And yext = "AGG" Then bNot2LIN = False 'aggregate planning used only in Krajewski
        If bNot2LIN = True And iSetType = 2 Then 'read file only
            MsgBox("This data file is for a model that either is not included in your textbook or is treated differently in your textbook and this software package.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, msgTitle)
        End If
        ' k is reused as a Boolean that enables the Excel menu item: the listed modules start
        ' True, SIM, GOA and unlisted codes stay False, and the submodel and method checks below
        ' switch it off again.
        k = False
        Select Case yext
            Case "FAC", "AGG", "ASS", "BAL", "BRE", "CAP", "DEC", "FOR", "GAM", "INT", "MIX", "INV", "JOB", "LEA", "LIN", "LOC", "LOT", "MAR", "MAT", "NET", "LAY", "PRO", "QUA", "TRA", "STA", "WOR", "PRD", "REL", "WAI"

                k = True
            Case "SIM", "GOA"
                k = False
        End Select
        If yext = "INV" And submodel = 6 Then k = False
        If yext = "BRE" And submodel = 3 Then k = False
        If yext = "FOR" And submodel = 1 And method = 4 Then k = False
        If yext = "PRO" And submodel > 2 Then k = False
        If yext = "DEC" And submodel = 2 Then k = False
        If yext = "DEC" And submodel = 3 Then k = False
        If yext = "DEC" And submodel = 5 Then k = False
        If yext = "NET" And submodel <> 2 Then k = False
        If yext = "JOB" And ncols = 2 Then k = False
        If yext = "QUA" And (submodel < 4 Or submodel >= 7) Then k = False
        If Krajewski = True Then
            If yext = "FOR" And submodel = 1 And (method = 7 Or method = 8) Then k = False
            If yext = "JOB" And submodel = 1 Then k = False
        End If
        EXCELTSM.Enabled = k

        ' The annotation frame is shown when annotation text exists, and the toolbar button and
        ' menu item mirror the frame's visibility.
        AnnotationText.Visible = True
        If annotation <> "" Then
            Frame1.Visible = True
        End If
        annotateTSB.Checked = Frame1.Visible
        ANNOTATEtsm.Checked = Frame1.Visible

        ' Every case except DEC submodel 3 uses fullscreen(3); that case uses fullscreen(1) with
        ' the decision tree maximized.
        If yext <> "DEC" Or submodel <> 3 Then
            Call fullscreen(3)
        Else
            fullscreen(1)
            frmDecTree.WindowState = FormWindowState.Maximized
        End If
        dataHasBeenModified = False
        AnnotationText.Width = 0.99 * Frame1.Width
        setFramesSizePosition()

        ' Only after layout is settingUpProblem cleared; the grid takes focus, the combo boxes
        ' lose their text highlight, and iStartEdit is set last.
        settingUpProblem = False
        dataform.Problem.Focus()
        Combo1.SelectionLength = 0 'this deselects the first method!
        ComboTimeUnit.SelectionLength = 0

        iStartEdit = True
        dataform.Problem.Focus()
    End Sub
#End Region
End Class
