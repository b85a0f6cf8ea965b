' Part of the results form that opens results windows by index, starts the system calculator,
' keeps a four-entry recent-files list in the File menu, and builds the Module menu, the module
' tree and the file-dialog filter string from the module names in mmenu. The recent-files state is
' two parallel arrays indexed 1 to 4: last4FilesActual holds full paths and last4FilesList holds
' the display text. CreateMenu32 runs two passes over mmenu. The first pass fills yexpmes and its
' copy yexp_permanent with filters, and the second adds one menu item and one tree node for each
' module.
Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index 1 to 6 selects a results window and 7 selects the graph window; the results builder
    ''' for that index runs before the window is shown, restored and brought to the front.
    ''' </summary>
    Public Sub openResultsWindow(ByVal Index)
        On Error GoTo errorhandler
        GoTo Label10
        Exit Sub
Label10:
        If closingSolutions Then Exit Sub
        ' The doNotActivateWindows check only applies to indexes below 7, so the graph window can
        ' still be opened when it is set.
        If Index < 7 And doNotActivateWindows(Index) Then Exit Sub
        Select Case Index
            Case 1
                ' Index 1 opens no window. It only leaves early for a DEC file with submodel 3,
                ' and otherwise falls through to the code that minimizes the graph.
                If yext = "DEC" And submodel = 3 Then Exit Sub
            Case 2
                createresults2()
                output2.Show()
                output2.WindowState = FormWindowState.Normal
                output2.BringToFront()
            Case 3
                createresults3()
                output3.Show()
                output3.WindowState = FormWindowState.Normal
                output3.BringToFront()
            Case 4
                createresults4()
                output4.Show()
                output4.WindowState = FormWindowState.Normal
                output4.BringToFront()
            Case 5
                createresults5()
                output5.Show()
                output5.WindowState = FormWindowState.Normal
                output5.BringToFront()
            Case 6
                createresults6()
                output6.Show()
                output6.WindowState = FormWindowState.Normal
                output6.BringToFront()
            Case 7
                ' The graph is maximized before Show, and DoEvents lets pending window messages
                ' run before and after it appears.
                graphout.WindowState = FormWindowState.Maximized
                Application.DoEvents()
                graphout.Show()
                Application.DoEvents()

        End Select
        ' Every index except 7 minimizes the graph window, so it does not stay in front of the
        ' results window just opened.
        If Index <> 7 Then
            graphout.WindowState = FormWindowState.Minimized
        End If


        Exit Sub

' Any error ends the sub here with no message.
errorhandler:

    End Sub

    ''' <summary>
    ''' One handler serves both the menu item and the toolbar button.
    ''' </summary>
    Private Sub CALCULATORtsm_Click(sender As Object, e As EventArgs) Handles CALCULATORtsm.Click, calculatorTSB.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub
    ''' <summary>
    ''' Moves namein to slot 1 of the recent-files list, keeping the full path for reopening and a
    ''' shortened form for display, then refreshes the four File menu items.
    ''' </summary>
    Private Sub reset4files(ByVal namein As String)
        'namein is an actual file being opened
        'drop the oldest entry in the last4files array
        '  and add namein
        Dim i0 As Object
        Dim i, j As Object
        Dim filesname As String
        Dim name2 As String = ""
        ' Paths containing "\~" are ignored completely, and the menu is not refreshed.
        If InStr(namein, "\~") > 0 Then Exit Sub
        name2 = namein
        ' Paths longer than 40 characters are shortened. The scan from the end finds the last
        ' separator and builds "..." plus the file-name part from it. The scan then jumps back so
        ' that the next separator found keeps enough of the leading path to fit. For example, if a
        ' separator sits at position 50 of a 60-character path, the 14-character tail moves the
        ' scan to 26, and the search then continues from 25.
        If Len(namein) > 40 Then
            i0 = 0
            For i = Len(namein) To 1 Step -1
                If Mid(namein, i, 1) = "\" Or Mid(namein, i, 1) = "/" Then
                    If i0 = 0 Then
                        filesname = "..." + rightx(namein, Len(namein) - i + 1)
                        i0 = i0 + 1
                        i = 40 - Len(filesname)
                    Else
                        filesname = leftx(namein, i) + filesname
                        namein = filesname
                        Exit For
                    End If
                End If
            Next
            ' If no earlier separator fits, or the jump goes to 0 or below, the display text is
            ' just the "..." form.
            namein = filesname
        End If
        ' A name already in slot 1 changes nothing. A match in slot 2 or 3 shifts only the slots
        ' above it, which overwrites the old copy so no duplicate appears. A new name shifts all
        ' four and drops slot 4. For example, A,B,C,D becomes C,A,B,D after C is opened.
        If name2 <> "" And UCase(name2) <> UCase(last4FilesActual(1)) Then
            j = 4
            If UCase(name2) = UCase(last4FilesActual(2)) Then j = 2
            If UCase(name2) = UCase(last4FilesActual(3)) Then j = 3
            If UCase(name2) = UCase(last4FilesActual(4)) Then j = 4
            For i = j To 2 Step -1
                last4FilesActual(i) = last4FilesActual(i - 1)
                last4FilesList(i) = last4FilesList(i - 1)
            Next
            last4FilesList(1) = namein
            last4FilesActual(1) = name2
        End If
        i0 = 1
        If Not last4FilesList(i0) = "" Then
            ' "&" makes the number an access key. Str puts a leading space before positive
            ' numbers, so only its last character, the digit, is used.
            file1TSM.Text = "&" + rightx(Str(i0), 1) + " " + last4FilesList(i0)
            file1TSM.Visible = True
        Else
            file1TSM.Visible = False
        End If
        i0 = 2
        If Not last4FilesList(i0) = "" Then
            File2TSM.Text = "&" + rightx(Str(i0), 1) + " " + last4FilesList(i0)
            File2TSM.Visible = True
        Else
            File2TSM.Visible = False
        End If
        i0 = 3
        If Not last4FilesList(i0) = "" Then
            File3TSM.Text = "&" + rightx(Str(i0), 1) + " " + last4FilesList(i0)
            File3TSM.Visible = True
        Else
            File3TSM.Visible = False
        End If
        i0 = 4
        If Not last4FilesList(i0) = "" Then
            File4TSM.Text = "&" + rightx(Str(i0), 1) + " " + last4FilesList(i0)
            File4TSM.Visible = True
        Else
            File4TSM.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the Module menu, the module tree and the filter string from mmenu entries 2 to its
    ''' upper bound.
    ''' </summary>
    Public Sub CreateMenu32()

        Dim k, L As Object
        Dim y, p As Integer
        Dim k2 As Object, g As String
        Dim M0() As String
        Dim z As Object
        Dim jx As Integer
        p = 2
        ReDim M0(100)
        On Error GoTo errorhandler

        y = UBound(mmenu)

        yexpmes = ""
        ' p becomes the length of the longest module name, and it sets how many times the copy
        ' below is repeated.
        For k = 2 To y
            L = Len(mmenu(k))
            M0(k) = mmenu(k)
            If L > p Then
                p = L
            End If
        Next
' Each pass copies the same entries again, so M0 ends as a plain copy of mmenu; M0 holds indices
' up to 100.
loopit:
        k2 = k2 + 1
        For k = 2 To y
            g = mmenu(k)
            M0(k) = mmenu(k)
        Next

        If z = y - 1 Then GoTo finish
        If k2 < p Then GoTo loopit
finish:
        ' Clearing first stops repeated calls from adding duplicate items and nodes.
        MODULEtsm.DropDownItems.Clear()
        TreeView1.Nodes.Clear()

        'do the extensions
        For L = 2 To y
            g = mmenu(L)
            Dim f As Object
            ' By default the extension is the first three letters of the name in upper case.
            f = UCase(leftx(g, 3))
            If booknumber <> 5 Then
                If UCase(leftx(g, 4)) = "PROD" Then
                    f = "PRD"
                ElseIf f = "INT" Then
                    f = "MIX"
                ElseIf UCase(leftx(g, 4)) = "ASSE" Then
                    f = "BAL"
                End If
            Else
                'special for students
                Dim g1 As String
                g1 = UCase(leftx(g, 4))
                ' For book 5, the cases with an empty body keep the three-letter prefix, and the
                ' other cases map a name to a different extension.
                Select Case g1
                    Case "BREA"
                    Case "DECI"
                    Case "FORE"
                    Case "INVE"
                    Case "LEAR"
                    Case "LOCA"
                    Case "LOT "
                    Case "PROJ"
                    Case "SIMU"
                    Case "STAT"
                    Case "WAIT"
                    Case "FINA"
                        f = "CAP"
                    Case "FLEX"
                        f = "LAY"
                    Case "LINE"
                        g1 = UCase(leftx(g, 5))
                        If g1 = "LINEA" Then
                            f = "LIN"
                        Else
                            f = "BAL"
                        End If
                    Case "MEAS"
                        f = "WOR"
                    Case "PROC"
                        f = "QUA"
                    Case "PROD"
                        f = "PRD"
                    Case "RESO"
                        f = "MAT"
                    Case "SALE"
                        f = "AGG"
                    Case "SCHE"
                        f = "JOB"
                    Case "SUPP"
                        ' "Loc" is tested first, so a name containing both words gets LOC; a name
                        ' containing neither keeps SUP.
                        If InStr(g, "Loc") <> 0 Then
                            f = "LOC"
                        ElseIf InStr(g, "Inv") <> 0 Then
                            f = "INV"
                        End If
                    Case "TRAN"
                        If g = "Transportation Method (Location)" Then
                            f = "TRA"
                        ElseIf g = "Transportation Method (Production Planning)" Then
                            f = "AGG"
                        End If
                    Case "DISP"
                        f = ""
                End Select
            End If
            Dim m As Object
            m = f
            ' Some modules accept a second extension. For example, "LOT; *.SIZ" becomes "*.lot;
            ' *.siz", so the dialog lists both kinds of file.
            If (f = "LOT") Then
                m = "LOT; *.SIZ"
            ElseIf (f = "LAY") Then
                m = "LAY; *.OPE"
            ElseIf (f = "LOC") Then
                m = "LOC; *.PLA"
            ElseIf (f = "LEA") Then
                m = "LEA; *.EXP"
            ElseIf (f = "PRO") Then
                m = "PRO; *.CPM"
            ElseIf (f = "MIX") Then
                m = "MIX; *.INT"
            End If
            ' When modname starts with "Acc", every module filters on ACC.
            If (leftx(modname, 3) = "Acc") Then
                m = "ACC"
            End If
            ' Filters are built as "Name|*.ext|" pairs, the description|pattern form that file
            ' dialogs use, in lower case as files are saved (Mono's dialog matches by case).
            ' Separators and DISPLAY entries get no filter, but DISPLAY entries still get a menu
            ' item.
            If UCase(leftx(g, 7)) <> "DISPLAY" And leftx(g, 1) <> "-" Then
                yexpmes = (yexpmes + g + "|") + "*." + LCase(m) + "|"
            End If

        Next
        yexp_permanent = yexpmes

        'and now have the extensions
        '      go thru list again now adding the modules
        For k = 2 To y
            g = M0(k)
            If g <> "-" Then
                Dim menuitem As New ToolStripMenuItem
                AddHandler menuitem.Click, AddressOf moduleTSM_Click
                With menuitem
                    .Text = g
                    .Tag = L
                End With
                MODULEtsm.DropDownItems.Add(menuitem)
                TreeView1.Nodes.Add(g)
                getExtension(mmenu(k))
                setModuleSubmenu32(False, True, jx)
            Else
                MODULEtsm.DropDownItems.Add("-")
            End If
        Next k

        yexpmes = yexpmes
        ' yext is cleared once the menu has been rebuilt.
        yext = ""
        Exit Sub
errorhandler:
        ' The error is reported and Resume Next continues with the next statement, so one failing
        ' entry does not stop the rest of the menu from being built.
        errors(20, "CreateMenu32")
        Resume Next
    End Sub


End Class
