' Handles picking a module from the results form's menus and resetting the form for it. A module
' click works out a module name from the menu item, sends display entries to HandleMenu, and
' otherwise goes on only if handleFiles32 leaves mode at 25. It then calls setModule32 and
' highlights the matching top-level tree node. setModule32 finds the module from either the number
' passed in or, for 99, the current extension matched against mmenu. It then refreshes the status
' bar, toolbar, submenu and instruction text through shared fields such as mName, modname, yext,
' submodel and currentModuleNumber.
Option Explicit On
Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives modname near the end of setModule32; the Boolean bf inside moduleTSM_Click is a
    ''' separate local.
    ''' </summary>
    Private bf As String
    Private bh As Boolean

    ''' <summary>
    ''' The text before the first colon is the chapter key, so "Chapter 3: Queuing" gives "Chapter
    ''' 3". The example form appears only when createListByChapter reports at least one item.
    ''' </summary>
    Sub subhmenuitem2_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim um As Integer

        um = InStr(sender.text, ":")
        Dim smname As String = leftx(sender.text, um - 1)
        Dim itemCount As Integer
        frmTextExamples.createListByChapter(smname, sender.text, itemCount)

        If itemCount > 0 Then
            frmTextExamples.Show()

        End If
    End Sub


    ''' <summary>
    ''' The name is whatever follows the first "z" in the item's name, so "tsmzForecasting" gives
    ''' "Forecasting". Without a "z" the whole name is used, or the text if the name is empty. Tag
    ''' minus one becomes the module number, so a tag of 100 asks setModule32 to resolve the module
    ''' from the current extension.
    ''' </summary>
    Sub moduleTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim extextSpace As Integer, um As Integer, mode As Integer
        Dim bf As Boolean
        mode = 25
        um = InStr(sender.name, "z")
        If um = 0 Then
            mName = sender.name
            If (mName = "") Then mName = sender.text
        Else
            mName = rightx(sender.name, Len(sender.name) - um)
        End If
        extextSpace = sender.tag - 1
        ' Placeholder items return before any state changes, including quickmod.
        If LCase(mName) = "dummy" Then Exit Sub
        quickmod = False
        If UCase(leftx(mName, 7)) = "DISPLAY" Then
            HandleMenu(mName)
            ' The MODULE menu reopens after a display change, once the click has closed it.
            BeginInvoke(New MethodInvoker(AddressOf MODULEtsm.ShowDropDown))
            GoTo endClick
        End If
        ' The switch goes on only if mode comes back still equal to 25.
        handleFiles32("", mode)
        If mode <> 25 Then GoTo endClick
        ' Names starting with "EXI" are routed to the exit handling instead of a module switch.
        If UCase(leftx(mName, 3)) = "EXI" Then
            handleFiles32("id_exit", 0) : GoTo endClick
        End If

        fName = ""
        If StatusBarLabel2.Text = "Main Menu Screen" Then bf = True
        Dim targetmodule As String = mName
        ' The first "&" is removed from the module name, so "&Forecasting" becomes "Forecasting".
        ' The tree nodes are still compared against mName as clicked.
        Dim um1 As Integer = InStr(mName, "&")
        If um1 > 0 Then
            Dim lenofname As Integer = Len(mName)
            targetmodule = leftx(mName, um1 - 1) + rightx(mName, lenofname - um1)
        End If
        setModule32(targetmodule, extextSpace)
        ' Only top-level nodes are visited: a match turns red and expands, and every other node
        ' collapses and turns black.
        For Each c As Object In TreeView1.Nodes
            If c.text = mName Then
                c.forecolor = Color.Red
                c.expand()
            Else
                If CBool(c.isexpanded) Then c.collapse()
                c.forecolor = Color.Black ' this is useful for going back from a lower level tree to a previous higher level
            End If
        Next

        ' The File menu drops down once the click is done, unless quickmod was set during the
        ' switch; a set flag is cleared for the next click.
        If Not quickmod Then
            BeginInvoke(New MethodInvoker(AddressOf FileTSM.ShowDropDown))
        Else
            quickmod = False
        End If
endClick:
        bh = False ' I don't know why this is in here
    End Sub
    ''' <summary>
    ''' A modNumber of 99 resolves the module from yext and mmenu. Any other value is taken directly
    ''' as currentModuleNumber, with imod as the name and submodel reset to 0.
    ''' </summary>
    Sub setModule32(ByVal imod As String, ByVal modNumber As Integer)
        Dim submenuNumber As Integer
        AnnotationText.Text = ""
        Frame1.Visible = False
        ' Full screen is unchecked unless the extension is "DEC" with submodel 3.
        If yext <> "DEC" Or submodel <> 3 Then
            FULLSCREENtsm.Checked = False
            fullScreenTSB.Checked = False
        End If ' this is set for everything except the decision tree
        Dim u As Object, i As Integer, x As Object, lenes As Object, imod1 As Integer
        ' Names starting with "CEN" are redirected to "Location".
        If UCase(leftx(imod, 3)) = "CEN" Then
            imod = "Location"
            MsgBox("You are being redirected to the Location model. Center of Gravity is a submodel in Location")
        End If
        iStartEdit = False
        ' The zero-display setting is saved here for non-MAT modules and put back on the menu
        ' after the switch.
        If leftx(yext, 3) <> "MAT" Then noZeroOn = ZEROESTSM.Checked
        If startSolving Then cleanup_results(False)
        If dataform.Problem.ColumnCount > 0 Then
            For y = 0 To dataform.Problem.ColumnCount - 1
            Next
        End If
        StatusBarLabel2.Text = "Empty Module Screen"
        Me.Text = Progname

        ' Frame1 starts at half the panel width and fills the rest. For a width of 800 this gives
        ' Left 400, Width 400 and an instruction box 300 wide.
        Dim z As Integer = extraDataPanel.Width / 2
        If Frame1.Left <> z Then
            Frame1.Left = extraDataPanel.Width / 2


            lenes = extraDataPanel.Width - Frame1.Left
            If lenes > 0 Then
                Frame1.Width = lenes
            End If

            rInstructionv5.Width = Frame1.Width - 100
        End If

        If modNumber = 99 Then
            ' The extension becomes a menu prefix. For example "BAL" gives "ASSE", and for
            ' booknumber 5 the Select then changes it to "LINE B". Cases listed with no body keep
            ' the earlier mapping, so "PRO" stays "PROJ".
            modulesindex = UBound(mmenu, 1)
            If yext = "QUA" And Eldavex And submodel <= 3 Then yext = "ACC"
            u = yext
            If yext = "ASS" Then u = "ASSI"
            If yext = "BAL" Then u = "ASSE"
            If yext = "PRD" Then u = "PROD"
            If yext = "PRO" Then u = "PROJ"
            If yext = "MIX" And booknumber = 2 Then u = "LIN PROG"
            If booknumber = 5 Then
                Select Case yext
                    Case "BRE", "DEC", "FOR", "INV", "LEA", "LOC", "LOT", "PRO", "SIM", "STA", "TRA", "WAI"
                    Case "CAP"
                        u = "FINA"
                    Case "LIN"
                        u = "LINEA"
                    Case "BAL"
                        u = "LINE B"
                    Case "WOR"
                        u = "MEA"
                    Case "PRD"
                        u = "PROD"
                    Case "AGG"
                        If submodel = 2 Then u = "TRANSPORTATION METHOD (P"
                    Case "JOB"
                        u = "SCHE"
                    Case "QUA"
                        If submodel <= 3 Then u = "ACC"
                    Case "FAC"
                        u = "PREF"
                End Select

            End If

            ' The first mmenu entry whose start matches u, ignoring case, wins.
            ' currentModuleNumber is its index minus one, and a leading "&" is dropped from
            ' modname.
            For i = 0 To modulesindex
                If UCase(u) = UCase(Mid(mmenu(i), 1, Len(u))) Then
                    modname = mmenu(i)
                    currentModuleNumber = i - 1
                    imod1 = Len(modname)
                    If leftx(modname, 1) = "&" Then
                        modname = rightx(modname, imod1 - 1) : GoTo finish2
                    Else
                        GoTo finish2
                    End If
                End If
                'Intervals and mixed costs use the same mmenu
                If UCase(Mid(mmenu(i), 1, Len(u))) = "INT" Or UCase(Mid(mmenu(i), 1, Len(u))) = "MIX" Then
                    If UCase(u) = "MIX" Then
                        modname = mmenu(i)
                        currentModuleNumber = i - 1
                        imod1 = Len(modname)
                        If leftx(modname, 1) = "&" Then
                            modname = rightx(modname, imod1 - 1) : GoTo finish2
                        Else
                            GoTo finish2
                        End If
                    End If
                End If

                'select replenish or silver as opposed to supplment for people in prior book
                If UCase(Mid(mmenu(i), 1, Len(u))) = "SUP" Then
                    If UCase(u) = "INV" Then
                        modname = mmenu(i)
                        currentModuleNumber = i - 1
                        imod1 = Len(modname)
                        If leftx(modname, 1) = "&" Then
                            modname = rightx(modname, imod1 - 1) : GoTo finish2
                        Else
                            GoTo finish2
                        End If
                    End If
                    If UCase(u) = "LOC" Then
                        modname = mmenu(i)
                        currentModuleNumber = i - 1
                        imod1 = Len(modname)
                        If leftx(modname, 1) = "&" Then
                            modname = rightx(modname, imod1 - 1) : GoTo finish2
                        Else
                            GoTo finish2
                        End If
                    End If

                End If
            Next
            ' When nothing matched, errors(19, u) is called and the module number becomes 0, while
            ' modname keeps its earlier value.
            If modNumber <> -123 Then x = errors(19, u) : currentModuleNumber = 0
        Else
            currentModuleNumber = modNumber
            modname = imod
            submodel = 0
        End If
finish2:
        StatusBarLabel1.Text = modname
        statBar1Caption = modname
        getExtension(modname)
        If leftx(yext, 3) = "MAT" Then
            If Not ZEROESTSM.Checked Then
            End If
        Else
            If ZEROESTSM.Checked <> noZeroOn Then
                ZEROESTSM.Checked = Not (ZEROESTSM.Checked)
            End If
        End If
        If Not licensed Then MsgBox("You have a 'lite' version of the program. You can set up new files or open the example files on the CD but you can not SOLVE any problems.", , msgTitle)
        toolbarEnable32(2)
        checkFrmDecTree()
        clearForm()


        ' submodel is saved across setModuleSubmenu32 and restored afterwards.
        imod1 = submodel
        setModuleSubmenu32(0, 0, submenuNumber)
        submodel = imod1
        ' Choosing exit stops before the file and menu setup below.
        If yext = "EXI" Then Exit Sub
        set_nextFile()
        dataform.Hide()
        ' The STEP menu shows only for the "TRA" and "LIN" extensions.
        If yext = "TRA" Or yext = "LIN" Then
            STEPTSM.Visible = True
        Else
            STEPTSM.Visible = False
        End If
        ' From here on, a failing step is skipped and the rest still runs.
        On Error Resume Next
        bf = modname
        setModuleDecimal()
        rInstructionv5.Text = "Select FILE, NEW to begin a new problem or FILE, OPEN to open a previously saved problem or the examples from your textbook or the users manual."
        If yext = "MAT" Then
            MENUTREEtsm.Text = "Module Tree/BOM Panel"
        Else
            MENUTREEtsm.Text = "Module Tree"
        End If

        output1.Hide()
        output2.Hide()
        output3.Hide()
        output4.Hide()
        output5.Hide()
        output6.Hide()
    End Sub

    ''' <summary>
    ''' Clears the current file name, then passes the item's tag and text to handleSubs32.
    ''' </summary>
    Private Sub NEWMenuTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fName = ""
        handleSubs32(sender.tag, sender.text)
    End Sub


End Class
