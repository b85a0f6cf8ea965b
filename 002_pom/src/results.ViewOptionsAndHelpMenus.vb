' Handlers for the main MDI form's view, options and help menus and for their toolbar twins.
' Display toggles keep a menu item and its matching toolbar button in the same checked state, copy
' that state into a shared setting such as fixed, comma, verify or maxDecimal, then call
' loadActiveGrid so the active grid is redrawn. Help commands open the compiled help file next to
' the application, and topic help picks its page from the current module code yext through
' gethelpid. Option-button handlers reshape the data grid to suit the current module and, when
' solving has already started, solve again.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Autosizes the columns of the active child window, matched by its form Name. If no child is
    ''' active it returns at once, and a child whose name is not listed is left unchanged. For
    ''' graphout the columns are resized only when the module code is "LIN".
    ''' </summary>
    Private Sub SQUEEZEtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles squeezeTSB.Click, _
        AutoTSM.Click

        Dim s As String
        Dim form As System.Windows.Forms.Form
        form = Me.ActiveMdiChild
        If form Is Nothing Then Exit Sub
        s = form.Name
        Select Case s
            Case "dataform"
                dataform.Problem.AutoResizeColumns()
            Case "output1"
                output1.Problem.AutoResizeColumns()
            Case "output2"
                output2.Problem.AutoResizeColumns()
            Case "output3"
                output3.Problem.AutoResizeColumns()
            Case "output4"
                output4.Problem.AutoResizeColumns()
            Case "output5"
                output5.Problem.AutoResizeColumns()
            Case "output6"
                output6.Problem.AutoResizeColumns()
            Case "graphout"
                If yext = "LIN" Then
                    graphout.Problem.AutoResizeColumns()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The button and the menu item both paste into dataform, whichever child window is active.
    ''' </summary>
    Private Sub PasteTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pasteTSB.Click, _
        PasteTSM.Click
        dataform.paste()

    End Sub

    Private Sub STATUSBARtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles STATUSBARtsm.Click
        ' Toggling the item first and then copying its state keeps the check mark and the status
        ' panel's visibility in agreement.
        STATUSBARtsm.Checked = Not STATUSBARtsm.Checked
        StatusPanelV5.Visible = STATUSBARtsm.Checked
    End Sub

    Private Sub MENUTREEtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MENUTREEtsm.Click
        MENUTREEtsm.Checked = Not MENUTREEtsm.Checked
        PanelTree.Visible = MENUTREEtsm.Checked
    End Sub

    Private Sub FORMATtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FORMATtsm.Click
    End Sub


    ''' <summary>
    ''' The caption is chosen from the new checked state, so it changes on every click. The grid is
    ''' reloaded before zeroesTSB is synced to match the menu item.
    ''' </summary>
    Private Sub ZEROESTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZEROESTSM.Click, _
        zeroesTSB.Click
        ZEROESTSM.Checked = Not ZEROESTSM.Checked
        If ZEROESTSM.Checked Then
            ZEROESTSM.Text = "Display Zeroes"
        Else
            ZEROESTSM.Text = "Hide Zeroes"
        End If
        loadActiveGrid()
        zeroesTSB.Checked = ZEROESTSM.Checked

    End Sub

    Private Sub FileTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileTSM.Click

    End Sub

    ''' <summary>
    ''' Any item clicked on toolstrip2 enables TestBig, whichever item it was.
    ''' </summary>
    Private Sub ToolStrip2_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolstrip2.ItemClicked
        TestBig.Enabled = True

    End Sub


    ''' <summary>
    ''' Builds "id_" plus the lowercased result of stripToolName on the sender's name, then takes
    ''' its last character as the decimal count. For example, if stripToolName returned "Dec3",
    ''' myName would be "id_dec3" and maxDecimal would get 3.
    ''' </summary>
    Private Sub Dec0TSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myName As String
        myName = "id_" & LCase(stripToolName(sender.name, 3))
        maxDecimal = rightx(myName, 1)
        loadActiveGrid()
    End Sub

    ''' <summary>
    ''' The same toggle-and-sync pattern as the other options: the menu item leads, and the toolbar
    ''' button and the shared fixed flag copy it before the grid reloads.
    ''' </summary>
    Private Sub FIXEDtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FIXEDtsm.Click, _
        fixedTSB.Click
        FIXEDtsm.Checked = Not FIXEDtsm.Checked
        fixedTSB.Checked = FIXEDtsm.Checked
        fixed = FIXEDtsm.Checked
        loadActiveGrid()
    End Sub

    Public Sub refreshGrid()

        Dim currentGrid As DataGridView
        getActiveGrid(currentGrid)
    End Sub


    ''' <summary>
    ''' The comma flag mirrors the menu item, which the toolbar button also follows, and the grid is
    ''' reloaded so the new number formatting shows.
    ''' </summary>
    Private Sub COMMAtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMMAtsm.Click, _
        commaTSB.Click
        COMMAtsm.Checked = Not COMMAtsm.Checked
        commaTSB.Checked = COMMAtsm.Checked

        comma = COMMAtsm.Checked
        loadActiveGrid()
    End Sub

    ''' <summary>
    ''' Turning verification on needs no confirmation. Turning it off first shows a warning, and
    ''' only OK clears the check; Cancel leaves it checked. The handler sets Checked itself, and
    ''' verify always ends up equal to the item's final state.
    ''' </summary>
    Private Sub VERIFYINPUTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VERIFYINPUTtsm.Click
        Dim Checked As Boolean = True
        Dim t As Integer
        Dim msg As String
        ' Case Not Checked matches False, meaning the item is currently unchecked, and Case
        ' Checked matches True.
        Select Case VERIFYINPUTtsm.Checked
            Case Not Checked
                VERIFYINPUTtsm.Checked = True
            Case Checked
                msg = "This option allows you to enter ANY characters into ANY cell. That is, cells that in theory can not be changed can be and cells that in theory are numerical can have characters. The interpretation of these cells can be strange."
                msg &= " This option is useful once in a while but as a general rule is for instructors only."
                msg &= vbCr & vbCr & " Press OK if you still want to disable input verification."
                t = VB.MsgBox(msg, vbOKCancel + vbQuestion, msgTitle & " Input Verification")
                If t = vbOK Then VERIFYINPUTtsm.Checked = False
        End Select
        verify = VERIFYINPUTtsm.Checked
    End Sub

    ''' <summary>
    ''' The help file is expected in the application folder given by appPath; this shows its table
    ''' of contents.
    ''' </summary>
    Private Sub CONTENTStsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CONTENTStsm.Click, _
        HelpTSB.Click
        Dim helpPath As String
        helpPath = appPath & "\pomqmv5.chm"
        Help.ShowHelp(Me, helpPath, HelpNavigator.TableOfContents, Nothing)

    End Sub

    ''' <summary>
    ''' Opens the same help file at its index.
    ''' </summary>
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Dim helpPath As String
        helpPath = appPath & "\pomqmv5.chm"
        Help.ShowHelp(Me, helpPath, HelpNavigator.Index, Nothing)

    End Sub

    ''' <summary>
    ''' topicId starts at 0. gethelpid leaves it unchanged for an unlisted module code, so 0 is then
    ''' sent as the topic id. A listed code such as "LIN" sends "305".
    ''' </summary>
    Private Sub TOPICHELPtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOPICHELPtsm.Click
        Dim topicId As Single
        Dim helpPath As String
        helpPath = appPath & "\pomqmv5.chm"
        gethelpid(topicId)
        Help.ShowHelp(Me, helpPath, HelpNavigator.TopicId, topicId.ToString)

    End Sub

    ''' <summary>
    ''' Maps the three-letter module code in yext to a help topic number. Some codes share a topic:
    ''' INT and MIX give 500, and PRO and CPM give 320. An unlisted code, including an empty one,
    ''' leaves the ByRef argument unchanged, so callers must set it first.
    ''' </summary>
    Public Sub gethelpid(ByRef idnumber As Single)

        Select Case yext
            Case "AGG" : idnumber = 210
            Case "BAL" : idnumber = 220
            Case "ASS" : idnumber = 230
            Case "BRE" : idnumber = 240
            Case "CAP" : idnumber = 1800
            Case "DEC" : idnumber = 250
            Case "FOR" : idnumber = 257
            Case "GAM" : idnumber = 1300
            Case "GOA" : idnumber = 520
            Case "INV" : idnumber = 260
            Case "INT", "MIX" : idnumber = 500
            Case "JOB" : idnumber = 350
            Case "LEA" : idnumber = 300
            Case "LIN" : idnumber = 305
            Case "LOC" : idnumber = 255
            Case "LOT" : idnumber = 290
            Case "MAR" : idnumber = 1310
            Case "MAT" : idnumber = 310
            Case "NET" : idnumber = 510
            Case "LAY" : idnumber = 270
            Case "PRO", "CPM" : idnumber = 320
            Case "PRD" : idnumber = 1830
            Case "QUA" : idnumber = 370
            Case "REL" : idnumber = 340
            Case "SIM" : idnumber = 360
            Case "STA" : idnumber = 1810
            Case "TRA" : idnumber = 380
            Case "WAI" : idnumber = 330
            Case "WOR" : idnumber = 1820
        End Select
    End Sub

    ''' <summary>
    ''' Builds two texts from the same product details. displayString has one field per line and is
    ''' copied to the clipboard. connectcode holds the same fields ended with semicolons plus
    ''' helpMessage, and becomes the e-mail body. The clipboard is filled before the dialog, so it
    ''' keeps the text even after Cancel. Only OK goes on to open a mail message.
    ''' </summary>
    Private Sub EMAILSUPPORTtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMAILSUPPORTtsm.Click
        Dim connectcode As String
        Dim subject As String
        Dim displayString As String
        Dim question As String
        Dim i As Object
        displayString = Progname
        ' Str puts a leading space before a non-negative number, so a version of 5 appears as
        ' "version: 5".
        displayString = displayString & vbNewLine & " version:" & Str(version)
        connectcode = vbNewLine & " version:" & Str(version) & ";"
        displayString = displayString & vbNewLine & " build:" & Str(programBuild)
        connectcode = connectcode & vbNewLine & " build:" & Str(programBuild) & ";"
        displayString = displayString & vbNewLine & " module:" & modname
        connectcode = connectcode & vbNewLine & " module:" & modname & ";"
        displayString = displayString & vbNewLine & " submodule:" & submodname
        connectcode = connectcode & vbNewLine & " submodule:" & submodname & ";"
        displayString = displayString & vbNewLine & " textbook:" & bookname
        connectcode = connectcode & vbNewLine & " textbook:" & bookname
        connectcode = connectcode & vbNewLine & helpMessage
        displayString = displayString & vbNewLine & vbNewLine
        Clipboard.SetText(displayString)
        Dim disVersion As String
        disVersion = "Version " & Str(version) & " Build " & Str(programBuild) & "."
        question = "It is possible that this error has been fixed already. Please go to the download site from which you installed this program and see if a more recent version is available."
        question = question & " Your current version is " & disVersion
        question = question & vbCr & vbCr
        question = question & "Please be sure that your message includes the name of the product (" + Progname
        question = question & "); the version number of the product(" & Str(version)
        question = question & "); and the module causing the problem(" & modname
        question = question & "); Please attach a data file if possible."
        question = question & vbCr & vbCr
        question = question & "If the above information is not already in the email message then go to the main body of the e-mail and press CTRL-V or press SHIFT-INS. This should automatically enter this information into the email."

        ' The dialog title joins Progname and disVersion, while the mailto subject set below uses
        ' Progname alone.
        subject = Progname & disVersion
        'displayString replaced with question and title added subject title
        i = VB.MsgBox(question, vbOKCancel, subject)

        If i = vbCancel Then Exit Sub
        connectcode = "mailto:support@author.example?Subject=" & Progname & "&Body=" & connectcode

        ' Process.Start passes the mailto string to the shell, which opens it with the registered
        ' mail handler.
        System.Diagnostics.Process.Start(connectcode)
    End Sub

    Sub getProductVersion()

        Dim version_Renamed As String
        version_Renamed = Application.ProductVersion

        Dim iPos As Integer
        Dim iPos2 As Integer

        iPos = InStr(version_Renamed, ".")
        iPos2 = InStr(iPos + 1, version_Renamed, ".")

        version = Val(leftx(version_Renamed, iPos2 - 1))
        version_Renamed = rightx(version_Renamed, Len(version_Renamed) - iPos2 - 2)
        iPos = InStr(version_Renamed, ".")
        programBuild = CInt(version_Renamed)
    End Sub


    ''' <summary>
    ''' Opens the updates page through the shell, which uses the default browser.
    ''' </summary>
    Private Sub PROGRAMUPDATEtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PROGRAMUPDATEtsm.Click
        Dim link As String
        link = "http://publisher.example/updates"
        System.Diagnostics.Process.Start(link)

    End Sub

    Private Sub PDFMANUALtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFMANUALtsm.Click
        ' A bare file name is resolved against the current working directory and opened with the
        ' program associated with that file type.
        System.Diagnostics.Process.Start("manual.pdf")
    End Sub

    Private Sub WORDMANUALtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WORDMANUALtsm.Click
        System.Diagnostics.Process.Start("manual.docx")
    End Sub


    ''' <summary>
    ''' Remembers booknumber before the modal register dialog. ShowDialog blocks until the dialog
    ''' closes, so the comparison afterwards sees any change the user made. Only a changed book
    ''' rebuilds the author settings, window title, module submenu and menu.
    ''' </summary>
    Private Sub USERINFORMATIONtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles USERINFORMATIONtsm.Click, _
        OptionsTSM.Click
        Dim lastbook As Integer
        lastbook = booknumber
        register.TabControl1.TabIndex = 0
        register.ShowDialog()
        StatusBarLabel3.Text = bookname
        If booknumber <> lastbook Then
            setAuthor()
            Text = Progname
            ' The title gets the " to accompany" suffix only when booknumber is above 1 and no
            ' module is loaded, meaning yext is empty.
            If (booknumber > 1 And yext = "") Then Text = Text & " to accompany " & bookname
            Dim count As Integer
            setModuleSubmenu32(False, False, count)
            CreateMenu32()
        End If
    End Sub

    ''' <summary>
    ''' Clears the three book flags and then sets at most one, together with bookAuthor, for books 2
    ''' to 5. Books 2 and 3 share a flag. Any other number leaves every flag False and bookAuthor
    ''' unchanged. The status label and its tooltip are updated, and initialize runs last.
    ''' </summary>
    Public Sub setAuthor()
        Taylor = False
        Render = False
        Krajewski = False
        If (booknumber = 2) Then Render = True : bookAuthor = "Hale/Rowe"
        If (booknumber = 3) Then Render = True : bookAuthor = "Rowe/Stone/Hart"
        If (booknumber = 4) Then Taylor = True : bookAuthor = "Turner"
        If (booknumber = 5) Then Krajewski = True : bookAuthor = "Kowal/Mehta/Ritter"
        StatusBarLabel3.Text = bookname
        StatusBarLabel3.ToolTipText = bookname
        If (myomlabWithText) Then StatusBarLabel3.ToolTipText = bookname & " with MyLab"

        initialize()
    End Sub


    Private Sub ABOUTtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ABOUTtsm.Click
        ' With On Error Resume Next, a failure in any splash setup step is skipped and the
        ' remaining steps still run.
        On Error Resume Next
        hSplash.Timer1.Enabled = False
        hSplash.CheckBox1.Visible = False
        hSplash.setUpSplash(3)
        hSplash.Show()
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Combo1Click()
    End Sub

    Private Sub scrollTexts2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrollTexts2.Leave
        ' value2 follows the scroll control only while iStartEdit is True, so changes made during
        ' setup are ignored.
        If iStartEdit = False Then Exit Sub
        value2 = scrollTexts2.Value

    End Sub

    Private Sub scrollText2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrollTexts2.ValueChanged
        If iStartEdit = False Then Exit Sub
        value2 = scrollTexts2.Value
    End Sub

    Private Sub myLinkTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myLinkTSB.Click
        Dim link As String
        link = "http://portal.publisher.example/login.jsp"
        System.Diagnostics.Process.Start(link)
    End Sub


    ''' <summary>
    ''' Hides the module tree and unchecks its menu item so the two stay consistent. For the MAT
    ''' module it also selects option3D12, which raises option3d11_CheckedChanged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim selectModule As String
        PanelTree.Visible = False
        MENUTREEtsm.Checked = False
        If yext = "MAT" Then option3D12.Checked = True
        If yext = "MAT then" Then
        Else
            selectModule = "Use the VIEW menu to view the the Module Tree"
        End If
        VB.MsgBox(selectModule)
    End Sub

    ''' <summary>
    ''' Shared by both option buttons: t is 1 for option3d11 and 2 for option3D12. CheckedChanged
    ''' fires both for the button losing its check and for the one gaining it. The sender.checked
    ''' test lets only the button gaining the check through, so each switch does its work once. The
    ''' iStartEdit test skips all work during setup.
    ''' </summary>
    Private Sub option3d11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles option3D12.CheckedChanged, _
    option3d11.CheckedChanged
        Dim Checked As Boolean
        Dim t As Integer
        Dim wasChecked As Boolean
        If LCase(sender.name) = "option3d11" Then
            t = 1
        Else
            t = 2

        End If
        'setup to avoid double click - double activate
        If iStartEdit = False Then Exit Sub

        'avoid single click - double activation. Final activate will occur when radio button selected

        If Not sender.checked Then Exit Sub

        ' Checked is a local that starts False, so solving runs again only once solving has
        ' started.
        If startSolving Then Checked = True
        minmaxtog = t
        If yext = "PRO" Then
            dataform.projmgtsetcol()
        ElseIf yext = "MAT" Then
            If t = 1 Then
                BOM.Visible = True
                PanelTree.Visible = True
            Else
                BOM.Visible = False
            End If
        ElseIf yext = "WAI" Or yext = "INV" Then
            Select Case minmaxtog
                Case 2
                    ' Row counts move in pairs of switches. In WAI, going from 5 rows to option 2
                    ' gives 7, and going back to option 1 gives 5 again. nrows changes together
                    ' with RowCount so the two stay equal.
                    If yext = "WAI" Then dataform.Problem.RowCount += 2 : nrows += 2
                    If yext = "INV" Then dataform.Problem.RowCount += 3 : nrows += 3
                Case 1
                    If yext = "WAI" Then dataform.Problem.RowCount -= 2 : nrows -= 2
                    If yext = "INV" Then dataform.Problem.RowCount -= 3 : nrows -= 3
            End Select
            dataform.loadDataGrid()
        ElseIf yext = "LIN" Or yext = "MIX" Or yext = "INT" Then
            ' The DataGridView indexer takes column first, so this writes cell column 0, row 1.
            ' yrname(0) is given the same minmax label.
            dataform.Problem(0, 1).Value = minmax(minmaxtog)
            yrname(0) = minmax(minmaxtog)
            set_instruction("Use these option buttons to set the " & LCase(Frames1.Text), -1)
        ElseIf yext = "AGG" And submodel = 2 Then
            dataform.Problem.Refresh()
            dataform.loadDataGrid()
        ElseIf yext = "STA" And submodel = 2 _
        And Not call_create Then
            StatNormSetup()
            iStartEdit = True
            dataform.loadDataGrid()
        ElseIf yext = "FOR" Then
            If t = 1 Then
                Frames9.Enabled = False
            Else
                Frames9.Enabled = True
                Frames9.Text = "User-supplied forecast"
            End If
        ElseIf yext = "DEC" And submodel = 3 Then
            If minmaxtog = 1 Then
                frmDecTree.Label5.Text = "Profit"
            Else
                frmDecTree.Label5.Text = "Cost"
            End If
        End If
        dataform.Problem.Refresh()
        ' When the end-solve item is both visible and checked, solve runs with 4. When solving had
        ' started, solve runs with 1, and dataform is shown again only if solve sets wasChecked to
        ' True.
        If endSolvetsm.Checked And endSolvetsm.Visible Then solve(4, wasChecked)
        If Checked Then
            solve(1, wasChecked)
            If wasChecked Then
                dataform.Show()
                dataform.Problem.Visible = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shared by the seven decimal buttons. The digit comes from the fourth character of the name:
    ''' "Dec3TSB" gives "Dec3", then "3", then 3. Each button's name must keep its digit in that
    ''' position.
    ''' </summary>
    Public Sub Dec0TSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dec0TSB.Click, _
        Dec1TSB.Click, Dec2TSB.Click, Dec3TSB.Click, Dec4TSB.Click, Dec5TSB.Click, Dec6TSB.Click
        sender.checked = True
        maxDecimal = CInt(Val(rightx(leftx(sender.name, 4), 1)))
        setMaxDecimal()
        loadActiveGrid()
    End Sub

    Private Sub newmenuTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles newmenuTSB.Click
        ' Drops the submodel menu down from ToolStrip1 at x 0 and at a y equal to the button's
        ' height, so it opens just below the button.
        ContextMenuStripSubModels.Show(ToolStrip1, 0, newmenuTSB.Height)
    End Sub


    ''' <summary>
    ''' timeMethod is 1 for ExtraOpts1 and 2 for ExtraOpts2 and is stored in albcyctimemethod.
    ''' Method 1 hides the five cycle-time controls and method 2 shows them.
    ''' </summary>
    Private Sub ExtraOpts1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtraOpts2.CheckedChanged, _
        ExtraOpts1.CheckedChanged
        Dim timeMethod As Integer
        If LCase(sender.name) = "extraopts1" Then
            timeMethod = 1
        Else
            timeMethod = 2
        End If
        albcyctimemethod = timeMethod
        If timeMethod = 1 Then
            cycleText1.Visible = False
            Label2.Visible = False
            cycleTimeUnit1.Visible = False
            CycleTimeUnit2.Visible = False
            cycleTimeUnit3.Visible = False
        ElseIf timeMethod = 2 Then
            cycleText1.Visible = True
            Label2.Visible = True
            cycleTimeUnit1.Visible = True
            CycleTimeUnit2.Visible = True
            cycleTimeUnit3.Visible = True
        End If
    End Sub
End Class
