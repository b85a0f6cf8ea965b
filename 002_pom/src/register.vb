''' <summary>
''' Shows and edits the registration details and program-wide preferences kept in shared variables,
''' and writes the registration values to the INI "Registration" section. On Load, the shared values
''' are copied into the controls while noChange holds back the textbook handler, and oldBooknumber
''' records the book number in effect. Each check box and option button handler then writes straight
''' back to its shared flag, so those preferences change at once, even if the form is cancelled. The
''' OK button or Enter runs okay. It reads the chosen textbook, has the results form reset its
''' author and menus when the book differs from oldBooknumber, updates the MyOMlab toolbar items and
''' saves the text fields.
''' </summary>
Public Class register

    ''' <summary>
    ''' True only while Load fills the controls, so checking the textbook radio from code does not
    ''' run the menu switch and message in textbookUsed321_CheckedChanged.
    ''' </summary>
    Dim noChange As Boolean
    ''' <summary>
    ''' Book number captured in Load; okay compares against it to decide whether setAuthor,
    ''' HandleMenu, createTextMenu and checkSave must run.
    ''' </summary>
    Dim oldBooknumber As Integer


    ''' <summary>
    ''' OK path: okay applies and saves the settings, then the form is closed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        okay()
        Close()
    End Sub

    ''' <summary>
    ''' Click handler for five check boxes, yet it resyncs all six flags, including CheckBox1 which
    ''' is not in its Handles list, so any of these clicks refreshes the whole set.
    ''' </summary>
    Private Sub check11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles check18.Click, check16.Click, check15.Click, check14.Click, check13.Click
        If CheckBox1.Checked Then
            enterGoDown = True
        Else
            enterGoDown = False
        End If

        If check13.Checked Then
            enterColumn1 = True
        Else
            enterColumn1 = False
        End If

        If check14.Checked Then
            enterSave = True
        Else
            enterSave = False
        End If

        If check15.Checked Then
            enterSolve = True
        Else
            enterSolve = False
        End If
        If check16.Checked Then
            openAsSolved = True
        Else
            openAsSolved = False
        End If

        If check18.Checked Then
            checkprogclose = True
        Else
            checkprogclose = False
        End If

    End Sub


    Private Sub defaultTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles defaultTitle.Click
        defTitle = defaultTitle.Text
    End Sub

    ' Used to move with parent form
    Dim tempYext As String
    ''' <summary>
    ''' Recentres horizontally over results on every activation, but only when the new Left lies
    ''' strictly between 0 and the working-area width; e.g. results.Left 100, results.Width 800,
    ''' Width 400 gives 100 + 200 = 300. Text10 is filled from licenseename here, while Load fills
    ''' it from studentname.
    ''' </summary>
    Private Sub register_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim w
        w = results.Left + (results.Width - Width) / 2
        If w > 0 And w < Screen.PrimaryScreen.WorkingArea.Width Then Left = w
        tempYext = yext
        Text10.Text = licenseename
        text11.Text = coursename
        Text12.Text = profname
        Text13.Text = university
    End Sub


    Private Sub register_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter (character 13) runs the same okay path as the OK button.
        If e.KeyChar = ChrW(13) Then okay()
    End Sub
    ''' <summary>
    ''' Applies the dialog: book choice, MyOMlab state, menus and INI writes, in that order.
    ''' </summary>
    Private Sub okay()
        ' A particular professor text skips saving entirely: the form is hidden and
        ' results.bigtest runs, with True only when the course text is "all".
        If Text12.Text = "hjwtest" Then
            Hide()
            If text11.Text = "all" Then
                results.bigtest(True)
                Exit Sub
            End If
            results.bigtest(False)
            Exit Sub
        End If

        ' The radios are tested in order, each mapping to 1 to 5; if none is checked, booknumber
        ' keeps the value set earlier by Load or the textbook handler.
        If textbookUsed321.Checked Then
            bookname = textbookUsed321.Text
            booknumber = 1
        End If
        If textbookUsed322.Checked Then
            bookname = textbookUsed322.Text
            booknumber = 2
        End If
        If textbookUsed323.Checked Then
            bookname = textbookUsed323.Text
            booknumber = 3
        End If
        If textbookUsed324.Checked Then
            bookname = textbookUsed324.Text
            booknumber = 4
        End If
        If textbookUsed325.Checked Then
            bookname = textbookUsed325.Text
            booknumber = 5
        End If

        ' The author is reset only when the book differs from the one in effect when the form
        ' loaded.
        If oldBooknumber <> booknumber Then
            results.setAuthor()
        End If

        ' The two MyOMlab boxes are forced equal, so myomlabWithText reflects a single choice.
        checkHeizerMyOMlab.Checked = checkKrajewskiMyOMlab.Checked
        If checkHeizerMyOMlab.Checked Or checkKrajewskiMyOMlab.Checked = 1 Then
            myomlabWithText = True
        Else : myomlabWithText = False
        End If

        results.myomlabTSB.Checked = myomlabWithText

        ' Shown unconditionally here, then given its final visibility after the menu update below.
        results.ToolStripMyomlab.Visible = True

        results.myOMlabPasteTSB.Enabled = myomlabWithText
        results.myOMlabPasteTSB.Visible = myomlabWithText
        results.MYOMLABtsm.Enabled = myomlabWithText

        ' Same book-to-menu mapping as the textbook handler: 1 shows all, 2 and 5 POM, 3 and 4 QM;
        ' the text menu is then rebuilt and checkSave(1) is called.
        If booknumber <> oldBooknumber Then
            Select Case booknumber
                Case 1 : results.HandleMenu("DISPLAY ALL")
                Case 2, 5 : results.HandleMenu("DISPLAY POM")
                Case 3, 4 : results.HandleMenu("DISPLAY QM")
            End Select
            results.createTextMenu()
            results.checkSave(1)
        End If

        ' The MyOMlab toolbar stays visible only for books 2 and 5 with MyOMlab on; e.g. book 3
        ' with MyOMlab on hides it.
        results.ToolStripMyomlab.Visible = myomlabWithText And (booknumber = 2 Or booknumber = 5)

        Dim esec, s, u As String
        Dim i As Integer

        ' universityName and university both receive the same text box value.
        profname = Text12.Text
        coursename = text11.Text
        universityName = Text13.Text
        university = universityName

        ' Numbers go through Str, which puts a leading space before non-negative values, so
        ' booknumber 2 is stored as " 2"; the MyOMlab flag goes through tfb.
        esec = "Registration"
        INIputstring(esec, "Professor", profname)
        INIputstring(esec, "Course", coursename)
        INIputstring(esec, "University", university)
        INIputstring(esec, "Booknumber", Str(booknumber))
        INIputstring(esec, "Bookname", bookname)
        INIputstring(esec, "Myomlab", tfb(myomlabWithText))
        INIputstring(esec, "Menutype", Str(menutype))

        Close()
        Exit Sub
        s = "Unable to write to file. If this is a network you must have approval."
        u = "Registration problem"
        i = MsgBox(s, MsgBoxStyle.Exclamation, u)
        Close()
        Resume L1
L1:
    End Sub

    ''' <summary>
    ''' Cancel closes without okay, so nothing reaches the INI file, but flags already changed by
    ''' the check and option handlers stay changed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Click handler for the three option buttons; every branch clears showfrmOutputs, matching the
    ''' CheckedChanged handlers below.
    ''' </summary>
    Private Sub optionSolving0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optionSolving0.Click, optionSolving2.Click, optionSolving3.Click
        If optionSolving0.Checked Then
            dropWindow = False : showfrmOutputs = False : openAllWindows = False
        End If
        If optionSolving2.Checked Then : dropWindow = True : showfrmOutputs = False : openAllWindows = False
        End If
        If optionSolving3.Checked Then : dropWindow = False : showfrmOutputs = False : openAllWindows = True
        End If

    End Sub

    Private Sub register_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centres the dialog over results on both axes.
        Left = results.Left + (results.Width - Width) / 2
        Top = results.Top + (results.Height - Height) / 2

        oldBooknumber = booknumber

        noChange = True

        Dim i, n As Integer
        n = 5

        For i = 1 To n
        Next i

        ' Setting these boxes fires their CheckedChanged handlers, which reassign myomlabWithText
        ' to the same value and set PanelDelimeter visibility.
        If myomlabWithText Then
            checkHeizerMyOMlab.Checked = True
            checkKrajewskiMyOMlab.Checked = True
        Else
            checkHeizerMyOMlab.Checked = False
            checkKrajewskiMyOMlab.Checked = False
        End If
        extname = "POM-QM"
        Text = extname & " for Windows User Information"
        Text10.Text = studentname
        text11.Text = coursename
        Text12.Text = profname
        Text13.Text = university

        ' An out-of-range book number such as 0 or 6 checks the first radio; booknumber itself
        ' becomes 1 only when okay reads the radios.
        If booknumber >= 1 And booknumber <= n Then
            If booknumber = 1 Then textbookUsed321.Checked = True
            If booknumber = 2 Then textbookUsed322.Checked = True
            If booknumber = 3 Then textbookUsed323.Checked = True
            If booknumber = 4 Then textbookUsed324.Checked = True
            If booknumber = 5 Then textbookUsed325.Checked = True
        Else : textbookUsed321.Checked = True
        End If
        ' Only the second textbook shows checkHeizerMyOMlab and only the fifth shows
        ' checkKrajewskiMyOMlab; every other book hides both.
        checkHeizerMyOMlab.Visible = False
        checkKrajewskiMyOMlab.Visible = False
        If textbookUsed322.Checked Then checkHeizerMyOMlab.Visible = True
        If textbookUsed325.Checked Then checkKrajewskiMyOMlab.Visible = True

        ' Checking an option button fires its CheckedChanged handler, which rewrites all three
        ' flags; checking optionSolving0, for instance, clears showfrmOutputs.
        If showfrmOutputs Then optionSolving0.Checked = True
        If dropWindow Then optionSolving2.Checked = True
        If openAllWindows Then optionSolving3.Checked = True

        ' check13 is set before CheckBox1, whose handler then disables check13 whenever
        ' enterGoDown is True.
        check13.Checked = enterColumn1
        CheckBox1.Checked = enterGoDown
        defaultTitle.Text = defTitle
        check14.Checked = enterSave

        check15.Checked = enterSolve
        check16.Checked = openAsSolved

        check18.Checked = checkprogclose

        ' From here on, radio changes made by the user run the textbook handler.
        noChange = False
    End Sub

    ''' <summary>
    ''' The book number comes from the last character of the sender's name. When the selection moves
    ''' off this button, the handler still runs with sender unchecked and sets booknumber to 1
    ''' before the early exit; okay later overwrites it from whichever radio is checked.
    ''' </summary>
    Private Sub textbookUsed321_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbookUsed321.CheckedChanged
        If noChange Then Exit Sub
        Dim m, n As Integer
        n = Val(rightx(sender.name, 1))
        booknumber = n
        If Not sender.checked Then Exit Sub

        ' The message appears for every book except 2, including book 1 selected here.
        If booknumber <> 2 Then
            MsgBox("The Heizer/Render text is the only text which can currently be used with POM for WIndows")
        End If
        Dim previousBooknumber = booknumber


        ' Switches the results menus at once, without waiting for OK.
        Select Case booknumber
            Case 1 : results.HandleMenu("DISPLAY ALL") : m = 3
            Case 2, 5 : results.HandleMenu("DISPLAY POM") : m = 1
            Case 3, 4 : results.HandleMenu("DISPLAY QM") : m = 2
        End Select

        checkHeizerMyOMlab.Visible = False
        checkKrajewskiMyOMlab.Visible = False
        If textbookUsed322.Checked Then checkHeizerMyOMlab.Visible = True
        If textbookUsed325.Checked Then checkKrajewskiMyOMlab.Visible = True
    End Sub

    ''' <summary>
    ''' The two boxes mirror each other: setting the other box fires its handler, which assigns this
    ''' box the value it already has, so no further event follows and the chain stops.
    ''' </summary>
    Private Sub checkKrajewskiMyOMlab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkKrajewskiMyOMlab.CheckedChanged
        checkHeizerMyOMlab.Checked = checkKrajewskiMyOMlab.Checked
        If checkHeizerMyOMlab.Checked Or checkKrajewskiMyOMlab.Checked Then
            myomlabWithText = True
            PanelDelimeter.Visible = True
        Else
            myomlabWithText = False
            PanelDelimeter.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the handler above, keeping both boxes and PanelDelimeter visibility in step.
    ''' </summary>
    Private Sub checkHeizerMyOMlab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkHeizerMyOMlab.CheckedChanged
        checkKrajewskiMyOMlab.Checked = checkHeizerMyOMlab.Checked
        If checkHeizerMyOMlab.Checked Then
            myomlabWithText = True
            PanelDelimeter.Visible = True
        Else
            myomlabWithText = False
            PanelDelimeter.Visible = False
        End If
    End Sub

    Private Sub check16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles check16.CheckedChanged
        If check16.Checked Then
            openAsSolved = True
        Else
            openAsSolved = False
        End If
    End Sub

    Private Sub check13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles check13.CheckedChanged
        If check13.Checked Then
            enterColumn1 = True
        Else
            enterColumn1 = False
        End If
    End Sub

    Private Sub check14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles check14.CheckedChanged
        If check14.Checked Then
            enterSave = True
        Else
            enterSave = False
        End If
    End Sub

    Private Sub check15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles check15.CheckedChanged
        If check15.Checked Then
            enterSolve = True
        Else
            enterSolve = False
        End If
    End Sub

    ''' <summary>
    ''' Fires on both checking and unchecking, and in both cases sets the flags as if this button
    ''' were chosen.
    ''' </summary>
    Private Sub optionSolving0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optionSolving0.CheckedChanged
        dropWindow = False : showfrmOutputs = False : openAllWindows = False
    End Sub

    Private Sub optionSolving2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optionSolving2.CheckedChanged
        dropWindow = True : showfrmOutputs = False : openAllWindows = False
    End Sub

    Private Sub optionSolving3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optionSolving3.CheckedChanged
        dropWindow = False : showfrmOutputs = False : openAllWindows = True
    End Sub

    Private Sub check11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub defaultTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles defaultTitle.TextChanged
        defTitle = defaultTitle.Text
    End Sub

    Private Sub check18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles check18.CheckedChanged
        If check18.Checked Then
            checkprogclose = True
        Else
            checkprogclose = False
        End If
    End Sub

    Private Sub textbookUsed322_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbookUsed322.Click
        checkHeizerMyOMlab.Visible = True
        checkKrajewskiMyOMlab.Visible = False
    End Sub

    Private Sub textbookUsed323_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbookUsed323.Click
        checkHeizerMyOMlab.Visible = False
        checkKrajewskiMyOMlab.Visible = False
    End Sub

    Private Sub textbookUsed324_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbookUsed324.Click
        checkHeizerMyOMlab.Visible = False
        checkKrajewskiMyOMlab.Visible = False
    End Sub

    Private Sub textbookUsed325_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbookUsed325.Click
        checkHeizerMyOMlab.Visible = False
        checkKrajewskiMyOMlab.Visible = True
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub optionSolving4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        autoResizeOption = optionSolving4.Checked
    End Sub

    ''' <summary>
    ''' With go-down on, check13 is greyed out but enterColumn1 keeps whatever value it had.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            enterGoDown = True
            check13.Enabled = False
        Else
            enterGoDown = False
            check13.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' delimeter holds a character code: 9 tab, 44 comma, 59 semicolon.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            delimeter = 9 ' tab
        End If

    End Sub

    ''' <summary>
    ''' okay writes no delimeter key, so this choice lasts only for the current run.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            delimeter = 44  ' comma
            MsgBox("This setting will not be saved after you close POM for Windows. You will need to return here if you want to use Comma delimeted when you run the software again.")
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            delimeter = 59  ' semicolon
            MsgBox("This setting will not be saved after you close POM for Windows. You will need to return here if you want to use Comma delimeted when you run the software again.")
        End If
    End Sub
End Class
