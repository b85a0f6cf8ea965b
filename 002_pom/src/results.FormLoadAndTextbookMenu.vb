' Builds the results form's textbook menu from a CSV file and prepares the form when it loads.
' Form1_Load calls createTextMenu first, then makes the output and data forms MDI children,
' restores the saved window position and lays out the extra-data frames. Last, it opens a file
' given at start-up or drops down the module menu. createTextMenu picks three CSV columns by
' booknumber and turns each row into an item of the textbook menu, the examples strip or a
' submenu. Closing the window is always cancelled and handed to handleFiles32, and the flags
' atProgramLoad and atLoad mark the loading phase.
Imports Microsoft.VisualBasic.FileIO 'Import TextFieldParser

Partial Public Class results
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds TextbookmenuTSM and ExamplesMenuStrip from textMenus.CSV in the startup folder.
    ''' Each book owns three adjacent columns: item text, row type and row label. A type above 3
    ''' names the top menu, 2 is a module item, a value with a decimal point is an examples-only
    ''' entry, 3 is a submenu under the last module item, and 999 ends reading. On book 1, an
    ''' unknown book or a missing file, the menu stays hidden, and Form1_Load later reports this for
    ''' books above 1.
    ''' </summary>
    Public Sub createTextMenu()
        'Creates the textbookMenu from a file containing the menu info
        'If the menu is not transferred or if menu is missing, then the textbookMenu is just invisible

        Dim column1ID, column2RowNumber, column3RowName As Integer
        ' Lets the registration dialog be tried only once, so an unknown booknumber cannot send
        ' control back to Start forever.
        Dim triedRegister As Boolean

        ' Cleared before any early exit, so a rebuild never keeps items from an earlier book.
        TextbookmenuTSM.DropDownItems.Clear()

Start:
        Dim pathTextMenus As String = pathname(Application.StartupPath)
        pathTextMenus += "textMenus.CSV"

        ' column1ID picks the book's first column, and book 2 keeps the default 0. For example,
        ' book 4 gives columns 6, 7 and 8 for text, type and label.
        Select Case booknumber
            Case 1
                TextbookmenuTSM.Visible = False
                Exit Sub
            Case 2
                If bookEdition <= 11 Then
                    column1ID = 0
                End If
            Case 3
                column1ID = 3
            Case 4
                column1ID = 6
            Case 5
                column1ID = 9
            ' An unknown book shows the register dialog once and then re-reads booknumber from
            ' Start. A second failure hides the menu.
            Case Else
                MsgBox("Something is wrong in createTextMenu sub. We should not be here.", , msgTitle)
                If Not triedRegister Then
                    register.ShowDialog()
                    triedRegister = True
                    GoTo Start
                End If
                TextbookmenuTSM.Visible = False
                Exit Sub
        End Select


        column2RowNumber = column1ID + 1
        column3RowName = column2RowNumber + 1

        ' Without the file the menu stays hidden. For books above 1 the splash screen is also
        ' hidden.
        If Not System.IO.File.Exists(pathTextMenus) Then
            If booknumber > 1 Then
                TextbookmenuTSM.Visible = False
                hSplash.Hide()
                Exit Sub
            Else
                TextbookmenuTSM.Visible = False
                Exit Sub
            End If
        End If
        ' A book chosen in the Options dialog after book 1 finds the menu hidden.
        TextbookmenuTSM.Visible = True
        Dim col3item, col2RowNumber As String
        Dim col2RowType As Single
        Dim lastMenuItem4Module As Integer

        ' Using disposes the parser on every Exit Sub inside the loop as well as after it.
        Using MyReader = New TextFieldParser(pathTextMenus)

            MyReader.TextFieldType = FieldType.Delimited
            MyReader.SetDelimiters(",")
            ' Index within TextbookmenuTSM of the last module item added. Level 3 rows attach to
            ' this item, so such rows must come after at least one type 2 row.
            lastMenuItem4Module = -1 'start
            Dim currentRow As String()
            Dim modEx As Integer = 10 'menu group = 10's 1-9 example number 11-19 etc
            Dim level3Count As Integer = 0

            Call ExamplesMenuStrip.Items.Clear()
            Dim POMQM5F5item, POMQM5F10item, sbHeading1, sbHeading2, sbHeading3 As System.Windows.Forms.ToolStripMenuItem

            ' i counts every row read, whatever its type, and becomes each item's Tag and part of
            ' its Name, so Tags follow file row order. Reading stops after 100 rows if no 999 row
            ' comes first.
            Dim i As Integer = 1 'module tsm 'count module titles in menu
            Do
                ' Read in the next row.
                currentRow = MyReader.ReadFields()
                col3item = currentRow(column1ID)
                ' Any type value that contains a decimal point is set to 2.1 rather than parsed.
                ' Such a row goes to the examples strip but not to the textbook menu.
                If InStr(currentRow(column2RowNumber), ".") > 0 Then
                    col2RowType = 2.1
                Else
                    col2RowType = CSng(currentRow(column2RowNumber))
                End If
                ' A 999 row ends the menu at once. The check sits before the > 3 test below, which
                ' would otherwise take it as a top menu name.
                If col2RowType = 999 Then Exit Sub

                col2RowNumber = currentRow(column3RowName)
                ' A type above 3 renames the top textbook menu, uppercased with an ampersand
                ' prefix so its first letter becomes the access key, and is kept in modEx.
                If col2RowType > 3 Then 'top menu name
                    TextbookmenuTSM.Text = "&" & UCase(col2RowNumber)
                    modEx = col2RowType '10, 20, etc
                ElseIf col2RowType = 2 OrElse col2RowType = 2.1F Then 'module or section menu item
                    ' Every type 2 or 2.1 row goes to ExamplesMenuStrip unless its text starts
                    ' with Mod F.
                    If leftx(col3item, 5) <> "Mod F" Then
                        POMQM5F5item = New System.Windows.Forms.ToolStripMenuItem
                        AddHandler POMQM5F5item.Click, AddressOf subhmenuitem2_click
                        With POMQM5F5item
                            .Text = col3item
                            .Tag = i
                            .Name = "Ex" & Trim(Str(i)) & "z" & col2RowNumber 'unique 
                        End With

                        Call ExamplesMenuStrip.Items.Add(POMQM5F5item)
                    End If

                    POMQM5F10item = New System.Windows.Forms.ToolStripMenuItem
                    ' A row whose text is a single dash adds a separator to MODULEtsm instead of
                    ' the textbook menu.
                    If col3item <> "-" Then
                        ' Only whole type 2 rows become textbook menu items and advance
                        ' lastMenuItem4Module.
                        If col2RowType <> 2.1F Then
                            AddHandler POMQM5F10item.Click, AddressOf moduleTSM_Click
                            With POMQM5F10item
                                .Text = col3item
                                .Tag = i
                                .Name = "xx" & Trim(Str(i)) & "z" & col2RowNumber 'unique
                            End With
                            Call TextbookmenuTSM.DropDownItems.Add(POMQM5F10item)
                            lastMenuItem4Module += 1
                        End If
                    Else
                        Call MODULEtsm.DropDownItems.Add("-")
                    End If
                    ' Resetting the count starts level 3 numbering again under each new module
                    ' item.
                    level3Count = 0
                ElseIf col2RowType = 3 Then 'subsection level 3
                    sbHeading1 = New System.Windows.Forms.ToolStripMenuItem
                    sbHeading2 = New System.Windows.Forms.ToolStripMenuItem
                    sbHeading3 = New System.Windows.Forms.ToolStripMenuItem
                    Dim sbHeading As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
                    ' level3Count picks one of three fresh items. After the third, the item made
                    ' just above is used, so each level 3 row still gets a new item.
                    level3Count += 1
                    Select Case level3Count
                        Case 1
                            sbHeading = sbHeading1
                        Case 2
                            sbHeading = sbHeading2
                        Case 3
                            sbHeading = sbHeading3
                    End Select
                    Dim existingMenuParent As System.Windows.Forms.ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
                    ' The item at lastMenuItem4Module is the last module entry added, so a level 3
                    ' row nests under the nearest type 2 row above it. A 2.1 row does not move
                    ' this index.
                    existingMenuParent = (CType(TextbookmenuTSM.DropDownItems.Item(lastMenuItem4Module), ToolStripMenuItem)) 'parent of the sections
                    sbHeading.Text = col3item
                    sbHeading.Name = "TALLERIX" & Str(i)
                    existingMenuParent.DropDownItems.Add(sbHeading)
                    AddHandler sbHeading.Click, AddressOf moduleTSM_Click
                    ' This second naming replaces the TALLERIX name set above, giving submenu
                    ' items the same xx pattern as module items.
                    With sbHeading
                        .Text = col3item
                        .Tag = i
                        .Name = "xx" & Trim(Str(i)) & "z" & col2RowNumber 'unique
                    End With
                ElseIf col2RowType = 999 Then
                    Exit Sub
                End If
                i += 1
            Loop While i <= 100


        End Using

    End Sub
    ''' <summary>
    ''' Closing is always cancelled, so the form stays open, and handleFiles32 with id_exit decides
    ''' what happens instead.
    ''' </summary>
    Private Sub results_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'let dataform code send F4 if dataform is visible to go back to chooser
        handleFiles32("id_exit", 0)
        ' Cancel Win exit click, go back to chooser
        e.Cancel = True
    End Sub
    Private Sub results_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' The splash closes the first time the results form gets focus while it is showing.
        If hSplash.Visible Then hSplash.closeMe()
    End Sub


    ''' <summary>
    ''' Runs once at load to build the menus, restore the window, lay out the frames, then open a
    ''' start-up file or the module menu. Errors raised after the On Error line are reported through
    ''' errors(20, ...) and skipped with Resume Next.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String
        Frames0.Text = ""
        extraDataPanel.Text = ""
        ' atProgramLoad stays True until near the end of this sub.
        atProgramLoad = True

        ' createTextMenu runs first so that TextbookmenuTSM.Visible is settled for the
        ' missing-menu check near the end.
        createTextMenu()
        Select Case booknumber
            Case 2
                Me.rInstructionv5.Text = "Select a module from the textbook chapter (HEIZER) menu or the alphabetical MODULE menu in the main menu or from the the MODULE TREE on the left"
            Case 3
                Me.rInstructionv5.Text = "Select a module from the textbook chapter (RENDER) menu or the alphabetical MODULE menu in the main menu or from the the MODULE TREE on the left"
            Case 4
                Me.rInstructionv5.Text = "Select a module from the textbook chapter (TAYLOR) menu or the alphabetical MODULE menu in the main menu or from the the MODULE TREE on the left"
            Case 5
                Me.rInstructionv5.Text = "Select a module from the textbook chapter (KRAJEWSKI) menu or the alphabetical MODULE menu in the main menu or from the the MODULE TREE on the left"
        End Select
        Dim name As String
        name = "Jalmetec"
        Dim sec As String
        Dim key As String
        sec = "tallerix"
        key = ""
        Dim mcBkz As String
        mcBkz = INIgetstring(name, sec, key)

        Frame1.Visible = False
        Call toolbarEnable32(0)

        Frame1.Text = "Comment"
        Dim s01 As String = "Registration"
        ' The user type is stored as trimmed uppercase text.
        usertype2 = INIgetstring(s01, "UserType", "")
        usertype2 = UCase(Trim(usertype2))

        ' get_putINI(1) fills myomlabWithText, which then enables or shows the MyLab controls
        ' together. The MyLab toolbar strip also needs book 2 or 5.
        get_putINI(1) 'get the mylabWithText value
        myomlabTSB.Checked = myomlabWithText
        myOMlabPasteTSB.Enabled = myomlabWithText
        MYOMLABtsm.Enabled = myomlabWithText
        MYOMLABtsm.Visible = myomlabWithText
        ToolStripMyomlab.Visible = myomlabWithText And (booknumber = 2 Or booknumber = 5)

        getProductVersion() 'in splash in gssub

        output1.Name = "output1"
        output2.Name = "output2"
        output3.Name = "output3"
        output4.Name = "output4"
        output5.Name = "output5"
        output6.Name = "output6" 'eliminate for pomqm only
        dataform.Name = "dataform"

        ' The output forms, both graph forms and dataform become MDI children, so they display
        ' inside this window.
        output1.MdiParent = Me
        output2.MdiParent = Me
        output3.MdiParent = Me
        output4.MdiParent = Me
        output5.MdiParent = Me
        output6.MdiParent = Me

        graphoutDummy.MdiParent = Me
        graphout.MdiParent = Me

        Dim c As Control 'set the color of mdiclient to stkbackcolor
        ' Only the first MdiClient found takes the form's back colour, and then the loop stops.
        For Each c In Me.Controls

            If TypeOf c Is MdiClient And LCase(c.Name) <> "statuspanelv5" Then
                c.BackColor = MyBase.BackColor
                Exit For
            End If

        Next c

        StatusPanelV5.BackColor = MenuStrip1.BackColor

        'put fonts and sizes in toolbar
        For Each Font As FontFamily In FontFamily.Families
            TSCBfont.Items.Add(Font.Name)
        Next
        TSCBfont.Text = "Arial"
        TSCBfontSize.Items.Add("8")
        TSCBfontSize.Items.Add("10")
        TSCBfontSize.Items.Add("12")
        TSCBfontSize.Items.Add("14")
        TSCBfontSize.Items.Add("16")
        TSCBfontSize.Items.Add("18")
        TSCBfontSize.Items.Add("20")
        TSCBfontSize.Text = "8"

        ' The half-size width and height are set before the state becomes Maximized, so they apply
        ' when dataform is restored.
        dataform.Height = CInt(Me.Height / 2)
        dataform.Width = CInt(Me.Width / 2)
        dataform.MinimizeBox = False
        dataform.MaximizeBox = False
        dataform.ControlBox = False
        dataform.WindowState = FormWindowState.Maximized
        dataform.MdiParent = Me
        ' A nonzero value such as -1 becomes True when it is assigned to StatusPanelV5.Visible
        ' below.
        statusshow = -1

        initialize()
        ' These are declared without a type, so width holds the working-area width as an Object
        ' and is used late-bound below.
        Dim left, top, width, height
        width = Screen.PrimaryScreen.WorkingArea.Width
        width = Screen.PrimaryScreen.WorkingArea.Width
        ' rsltWindowState 3 means maximized. Laptops are maximized, and other screens get the
        ' window centred at its current size.
        If rsltWindowState = 3 Then 'maximized take full screen
            checkDeviceType()
            If isLaptop Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.Top = CInt((My.Computer.Screen.Bounds.Size.Height - Me.Height) / 2)
                Me.Left = CInt((My.Computer.Screen.Bounds.Size.Width - Me.Width) / 2)
            End If
        ElseIf rsltWindowState = 0 Then 'saved as normal but moved beyond arrangehorizontal area
            Me.WindowState = FormWindowState.Normal
            Me.Top = rsltTop
            If rsltLeft <= width Then
                Me.Left = rsltLeft
            Else
                rsltLeft -= width
                If rsltLeft <= width Then
                    Me.Left = rsltLeft
                Else
                    Me.Left = 0
                End If
            End If
            Me.Height = rsltHeight
            Me.Width = rsltWidth
        Else
            Me.WindowState = FormWindowState.Maximized
        End If

        ' From here on, a run-time error jumps to L1, is logged and resumes at the statement after
        ' the one that failed.
        On Error GoTo L1

        'frames under the Extradatapanel set to size of extradata panel  (paddw)
        Me.extraDataPanel.Height = 80
        ' Each frame is sized to the 80-high extra-data panel, placed at its top, hidden, disabled
        ' and given Frames1's back colour.
        Me.Frames1.Enabled = False
        Me.Frames1.Visible = False
        Me.Frames1.Top = 0
        Me.Frames1.Height = extraDataPanel.Height
        Me.Frames2.Enabled = False
        Me.Frames2.Visible = False
        Me.Frames2.Top = 0
        Me.Frames2.Height = extraDataPanel.Height
        Me.Frames2.BackColor = Me.Frames1.BackColor
        Me.frames3.Enabled = False
        Me.frames3.Visible = False
        Me.frames3.Top = 0
        Me.frames3.Height = extraDataPanel.Height
        Me.frames3.BackColor = Me.Frames1.BackColor
        Me.Frames4.Enabled = False
        Me.Frames4.Visible = False
        Me.Frames4.Top = 0
        Me.Frames4.Height = extraDataPanel.Height
        Me.Frames4.BackColor = Me.Frames1.BackColor
        Me.Frames5.Enabled = False
        Me.Frames5.Visible = False
        Me.Frames5.Top = 0
        Me.Frames5.Height = extraDataPanel.Height
        Me.Frames5.BackColor = Me.Frames1.BackColor
        Me.Frames6.Enabled = False
        Me.Frames6.Visible = False
        Me.Frames6.Top = 0
        Me.Frames6.Height = extraDataPanel.Height
        Me.Frames6.BackColor = Me.Frames1.BackColor
        Me.Frames7.Enabled = False
        Me.Frames7.Visible = False
        Me.Frames7.Top = 0
        Me.Frames7.Height = extraDataPanel.Height
        Me.Frames7.BackColor = Me.Frames1.BackColor
        Me.frames8.Enabled = False
        Me.frames8.Visible = False
        Me.frames8.Top = 0
        Me.frames8.Height = extraDataPanel.Height
        Me.frames8.BackColor = Me.Frames1.BackColor
        Me.Frames9.Enabled = False
        Me.Frames9.Visible = False
        Me.Frames9.Top = 0
        Me.Frames9.Height = extraDataPanel.Height
        Me.Frames9.BackColor = Me.Frames1.BackColor
        Me.Frames0.Enabled = False
        Me.Frames0.Visible = False
        Me.Frames0.Top = 0
        Me.Frames0.Height = extraDataPanel.Height
        Me.Frames0.BackColor = Me.Frames1.BackColor

        Me.Frame1.Height = extraDataPanel.Height
        Me.Frame1.Left = 0
        Panel1.Top = 16
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' atLoad marks this layout stage and is cleared again just after the licence notice.
        atLoad = True
        Call toolbarEnable32(1)

        endSolvetsm.Visible = False
        endSolveTSB.Visible = False

        ABOUTtsm.Text = "&About " & Progname

        ABOUTtsm.Enabled = True

        StatusPanelV5.Visible = statusshow
        noloopsize = True
        reset4files("")
        StatusBarLabel1.Text = ""
        StatusBarLabel3.Text = bookname
        If myomlabWithText Then StatusBarLabel3.Text = bookname & " with MyLab"

        Frames0.Height = extraDataPanel.Height
        Frames0.Top = 0
        Frames0.Visible = False
        Frames1.Height = extraDataPanel.Height
        Frames1.Top = 0
        Frames1.Visible = False
        Frames2.Height = extraDataPanel.Height
        Frames2.Top = 0
        Frames2.Visible = False
        frames3.Height = extraDataPanel.Height
        frames3.Top = 0
        frames3.Visible = False
        Frames4.Height = extraDataPanel.Height
        Frames4.Top = 0
        Frames4.Visible = False
        Frames5.Height = extraDataPanel.Height
        Frames5.Top = 0
        Frames5.Visible = False
        Frames6.Height = extraDataPanel.Height
        Frames6.Top = 0
        Frames6.Visible = False
        Frames7.Height = extraDataPanel.Height
        Frames7.Top = 0
        Frames7.Visible = False

        Frame1.Left = 0
        Frame1.Top = 0
        ' Frame1.Left is 0, so Frame1 takes the whole working-area width, and rInstructionv5 is
        ' made 100 narrower than that.
        width = (width - Frame1.Left) 'original width
        If width > 0 Then
            Frame1.Width = CInt(width)
        End If

        rInstructionv5.Width = Frame1.Width - 100
        sizeit()
        Call clearForm()
        StatusBarLabel2.Text = "Main Menu Screen"
        Me.Text = Progname
        ' Books above 1 add the textbook name to the window title.
        If booknumber > 1 Then Me.Text = Me.Text & " to accompany " & bookname
        Call CreateMenu32()
        noloopsize = False
        StatusPanelV5.Visible = statusshow

        ' Unlicensed runs show the lite-version notice before the window is shown.
        If Not licensed Then
            msg = "This is a 'lite' version for demonstration purposes. The only difference between the 'lite' and regular licensed version is that the lite version will only allow you to solve problems in 3 modules."
            msg = msg & " You may create new files for all modules or load in the example files for all modules but you may only solve FORECASTING, LINEAR PROGRAMMING and WAITING LINE problems." & vbCr & vbCr
            msg = msg & "To order copies for your class please contact your Quanenor-Hall sales representative. To purchase an individual copy please use Help, Program Update to get to the web site for the software or order through an online book store such as Amazon.com."
            MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle & " Demonstration version of POM-QM for Windows")
        End If
        atLoad = False
        Application.DoEvents() 'get current font info from getformatI
        Me.Show()
        extraDataPanel.Visible = False 'don't show menubar
        ' The toolbar font boxes take table_fontname and table_FontSize once the form has been
        ' shown.
        TSCBfont.Text = table_fontname 'set toolbar font, fontsize
        TSCBfontSize.Text = table_FontSize
        Dim filename As String
        Dim nameLen
        filename = fileNameInput
        If filename <> "" Then
            ' A name wrapped in double quotes has them cut off using its quoted length. Example: a
            ' quoted name of length 7 keeps 6 characters, then 5.
            If leftx(filename, 1) = """"c Then
                nameLen = Len(filename)
                filename = rightx(filename, nameLen - 1)
                filename = leftx(filename, nameLen - 2)
            End If
            ' Test runs and NEXTFILE names skip the file load.
            If testversion Then GoTo NOMODULEtoLOAD
            If InStr(UCase(filename), "NEXTFILE") > 0 Then
                GoTo NOMODULEtoLOAD
            End If
            reset4files(filename) 'sets status line
            Application.DoEvents()
            ' The file opens through recent-file item 1, where reset4files has just put it.
            file1TSM.PerformClick()
            Application.DoEvents()
        Else
            ' With no file to open, the module menu drops down instead, once the window shows.
            BeginInvoke(New MethodInvoker(AddressOf MODULEtsm.ShowDropDown)) 'main menu of module load. no father
        End If

NOMODULEtoLOAD:
        ' Reached after the file branch or straight from a GoTo, so the closing flags and toolbar
        ' settings below run on every path.
        verify = True
        atLoad = False

        ' For books above 1, a hidden textbook menu means createTextMenu found no file or an
        ' unknown book, so the user is told.
        If booknumber > 1 And Not TextbookmenuTSM.Visible Then
            MsgBox("We expected to find a file with the menu for your textbook, textmenus.csv, in the POMQMv5 folder but did not. We will continue without the textbook menu.")
        End If
        ' OpenTextTSM and ExampleTSB are shown only for book 2.
        If booknumber = 2 Then
            OpenTextTSM.Visible = True
        Else
            OpenTextTSM.Visible = False
        End If
        ExampleTSB.Visible = OpenTextTSM.Visible
        If booknumber = 2 Then ExampleTSB.Visible = True
        winVersionOld = Hgetversion()
        atProgramLoad = False
        ResultsHasBeenOpened = True
        TestBig.Enabled = True

        ' Exit Sub keeps normal runs from falling into the L1 handler.
        Exit Sub
L1:
        errors(20, "RESULTS FORM LOAD")
        Resume Next
    End Sub

End Class
