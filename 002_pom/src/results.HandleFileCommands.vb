' Dispatches the results form's file, solve and edit commands, chosen by a lowercased command
' string. Next, previous, recent-file and open commands each settle on a new fName and jump to the
' shared LoadFile block. That block reads the file, switches module when the extension changes,
' matches the name against the directory list in filenames and refreshes the Next/Previous
' buttons, then sets up the data and may solve at once. A call with iNum = -999 skips the switch
' and loads xText as a path. iNum also carries results back to the caller: the save-check result
' when xText is empty, and -1234 after a successful first solve.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Environment
Imports VB = Microsoft.VisualBasic


Partial Public Class results
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Commands that would discard the open problem call checkSave(i) first and stop when i is 2
    ''' afterwards, so the problem and fName stay as they were.
    ''' </summary>
    Public Sub handleFiles32(ByVal xText As String, ByRef iNum As Integer)
        Dim i As Integer
        Dim success As Boolean
        Dim nameLength As Integer
        Dim UserName As String
        Dim node As Object
        Dim takeover As String
        Dim filters As String
        Dim response As MsgBoxResult
        Dim current_module As String
        Dim temp As String
        Dim folder As Object
        Dim uname As String
        Dim file_To_Be_Converted As String
        Dim tempfile As String
        Dim wd As Object
        Dim itemp As Object
        Dim errmsg As String
        Dim flag32 As Boolean = False
        Dim file1 As String
        Dim num As String
        Dim too_many_boxes As Integer
        ' lastName keeps the name of the open problem so a failed read can put fName and the
        ' caption back.
        Dim lastName As String = fName

        ' -999 means xText is a full path to load. When its last three characters differ from
        ' yext, fileLocation is set from leftx of the path at the position of its last backslash.
        If iNum = -999 Then
            fName = xText
            Dim _itemp As Object

            If yext <> UCase(rightx(fName, 3)) Then
                For _itemp = Len(fName) To 1 Step -1
                    If Mid(fName, _itemp, 1) = "\" Then
                        fileLocation = CStr(leftx(fName, _itemp))
                        Exit For
                    End If
                Next _itemp
            End If
            ' Skips the be check, the grid-cell capture and the command dispatch, and goes
            ' straight to reading the file.
            GoTo LoadFile
        Else
            i = iNum
        End If

        ' be is set when the user cancels the exit prompt. The next call then returns at once and
        ' clears it, so that one command is dropped.
        If be = True Then
            be = False
            Exit Sub
        End If
        be = False
        ' The grid's current cell is kept in bk and ba. Solving pushes that cell's text into the
        ' grid, and editing data selects that row and column again.
        If dataform.Visible = True And dataform.Problem.RowCount > 0 Then
            If dataform.Problem.CurrentCell IsNot Nothing Then
                If dataform.Problem.CurrentCell.RowIndex >= 0 Then bk = dataform.Problem.CurrentCell.RowIndex
                If dataform.Problem.CurrentCell.ColumnIndex >= 0 Then ba = dataform.Problem.CurrentCell.ColumnIndex
            End If
        End If

        ' An empty command only asks whether to save, and returns checkSave's result through iNum.
        If xText = "" Then ' if it's been clicked
            checkSave(i)
            iNum = i
            Exit Sub
        End If

        ' yexp_permanent keeps the first yexpmes seen, and the open dialog restores yexpmes from
        ' it.
        If yexp_permanent = "" Then yexp_permanent = yexpmes
        takeover = StatusBarLabel2.Text
        xText = LCase(xText)

        Select Case xText
            Case "id_nextfile"
                ' This handler stays active for the rest of the call, so errors in LoadFile
                ' reached from here also land at NextFileError.
                On Error GoTo NextFileError

                checkSave(i)
                If i = 2 Then Exit Sub

                ' With 5 files and filenumber at 5, it becomes 6, which is past number_of_files,
                ' so it goes back to 5 and the message is shown.
                filenumber = filenumber + 1

                If filenumber <= number_of_files Then
                    fName = pathname(CurDir()) & LCase(filenames(filenumber))
                    fName = pathname(fileLocation) & filenames(filenumber)
                    ' Next is enabled only when another file follows, with that file named in its
                    ' tooltip. Previous is enabled only when filenumber - 1 is at least 1.
                    If filenumber + 1 <= number_of_files Then
                        NextFileTSB.Enabled = True
                        NextFileTSB.ToolTipText = "Load " & filenames(filenumber + 1)
                    Else
                        NextFileTSB.Enabled = False
                    End If
                    If filenumber - 1 > 0 Then
                        PreviousTSB.Enabled = True
                        PreviousTSB.ToolTipText = "Load " & filenames(filenumber - 1)
                    Else
                        PreviousTSB.Enabled = False
                    End If
                Else
                    filenumber = filenumber - 1
                    MsgBox("There are no more files of this type in this directory", MsgBoxStyle.Information, msgTitle)
                    Exit Sub
                End If
                GoTo LoadFile


            Case "id_previous"
                checkSave(i)
                If i = 2 Then Exit Sub

                ' Mirrors the next-file case: at file 1, filenumber drops to 0 and is restored to
                ' 1 before the message.
                filenumber = filenumber - 1

                If filenumber >= 1 Then
                    fName = pathname(CurDir()) & LCase(filenames(filenumber))
                    fName = pathname(fileLocation) & filenames(filenumber)
                    If filenumber + 1 <= number_of_files Then
                        NextFileTSB.Enabled = True
                        NextFileTSB.ToolTipText = "Load " & filenames(filenumber + 1)
                    Else
                        NextFileTSB.Enabled = False
                    End If
                    If filenumber - 1 > 0 Then
                        PreviousTSB.Enabled = True
                        PreviousTSB.ToolTipText = "Load " & filenames(filenumber - 1)
                    Else
                        PreviousTSB.Enabled = False
                    End If
                Else
                    filenumber = filenumber + 1
                    MsgBox("You are at the first file", MsgBoxStyle.Information, msgTitle)
                    Exit Sub
                End If
                GoTo LoadFile

            Case "id_excel"
                ' Warns only for BRE submodel 1 with more than two rows.
                If yext = "BRE" And submodel = 1 And nrows > 2 Then
                    MsgBox("All fixed costs will be aggregated into one cell and all variable costs will be aggregated into another cell.", MsgBoxStyle.OkOnly, msgTitle)
                End If
                ' The problem is saved to ~pomqmtemp.<yext> in the user's Documents folder. fName
                ' points at that file only while saving, then fName and the caption are put back.
                tempfile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                tempfile = tempfile & "\~pomqmtemp." & yext
                If fName = "" Then
                    ' An unnamed problem gets a random name. Ceiling(Rnd() * 1000) + 1 gives 1 to
                    ' 1001, and Str puts a space before a positive number, e.g. "convertedFile
                    ' 538.LP".
                    fName = "convertedFile" & Str(CInt(Math.Ceiling(Rnd() * 1000)) + 1) & "." & yext
                End If

                file_To_Be_Converted = fName
                fName = tempfile

                wd = ioWrite(tempfile)
                uname = Me.Text

                saveItv5(2)
                Me.Text = uname
                fName = file_To_Be_Converted

                folder = 0

                ' The converter gets the temp file and the target name joined by "$", quoted so that
                ' spaces and backslashes in the names pass as one argument.
                Process.Start(pathname(appPath) & "convtoExcel.exe", """" & tempfile & "$" & fName & """")

            Case "id_saveas"
                ' Save As always uses saveit(0). Plain save uses saveit(2) when the problem
                ' already has a name.
                saveit(0)
            Case "id_close"
                ' solve(4, ...) is the same call that editing data uses to leave the solved view.
                ' Here it runs only when SOLVETSM is hidden.
                checkSave(i)
                If i = 2 Then Exit Sub
                If SOLVETSM.Visible = False Then
                    solve(4, success)
                End If
                toolbarEnable32(1)

                TOPICHELPtsm.Enabled = True
                NextFileTSB.Enabled = True
                PreviousTSB.Enabled = True

                Dim j1 As Integer
                For j1 = 0 To (Me.MdiChildren.Length) - 1
                    Me.MdiChildren(j1).Hide()
                Next j1


                fName = ""
                clearForm()
                ' Frame1 starts at half the form width and takes the rest, e.g. width 1000 gives
                ' left 500, width 500 and an instruction box of 400.
                Frame1.Left = CInt(Me.Width / 2)
                too_many_boxes = Me.Width - Frame1.Left
                If too_many_boxes > 0 Then
                    Frame1.Width = too_many_boxes
                End If
                rInstructionv5.Width = Frame1.Width - 100
                rInstructionv5.Text = "Select a module"
                formheader1.Text = ""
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
                Frame1.Enabled = False
                Frame1.Visible = False
                Me.Text = Progname
                Exit Sub
            Case "id_print"
                prntfrm.ShowDialog()
                Exit Sub
            Case "id_file1", "id_file2", "id_file3", "id_file4"
                ' The recent-file number comes from the command's last character, e.g. "id_file3"
                ' gives "3".
                num = CStr(Val(rightx(xText, 1)))

                checkSave(i)
                If i = 2 Then Exit Sub

                fName = last4FilesActual(num)
                quickmod = True
                flag32 = False

                ' Recent-file paths may use either slash, so fileLocation is cut at the last
                ' backslash or forward slash.
                For itemp = Len(fName) To 1 Step -1
                    If Mid(fName, itemp, 1) = "\" Or Mid(fName, itemp, 1) = "/" Then
                        fileLocation = CStr(leftx(fName, itemp))
                        Exit For
                    End If
                Next
                GoTo LoadFile
            Case "id_solve", "id_solvedectree"
                ' Each solve opens its results windows afresh, as the first solve does.
                For i = 1 To 6
                    doNotActivateWindows(i) = False
                    windowIsOpen(i) = False
                Next i
                closingSolutions = False
                output1.Label1.Visible = False
                ' The form width and the current cell text are recorded before solving starts.
                resultsWidth = Me.Width
                dataform.problemCellUpdate(bk, ba, currentproblemText)

                If xText = "id_solvedectree" Then
                    EditDecTreeTSM.Visible = True
                    SolveDecTreeTSM.Visible = False
                End If

                ' SOLVETSM's caption acts as the solve state. "&Cancel" only sets
                ' cancel_was_pushed, "&Finish" runs solve(3, ...), and any other caption starts a
                ' solve with solve(1, ...).
                If SOLVETSM.Text = "&Cancel" Then
                    cancel_was_pushed = True
                    Exit Sub
                ElseIf SOLVETSM.Text = "&Finish" Then
                    solve(3, success)
                    ' BeginInvoke posts the drop-down to the message queue, so the Window menu
                    ' opens only after this handler has returned.
                    If dropSolutions Then dropSolutions = False : BeginInvoke(New MethodInvoker(AddressOf WINDOWtsm.ShowDropDown))
                    WINDOWtsm.Enabled = True
                    copyCellTSB.Enabled = WINDOWtsm.Enabled
                Else
                    solve(1, success)
                    ' After a successful first solve, the call returns -1234 through iNum and
                    ' skips the decision-tree menu swap below.
                    If success Then
                        iNum = -1234
                        Exit Sub
                    Else
                        If ABPOMQM5.openAllWindows Then windowopts(2)
                    End If
                End If
                If xText = "id_solvedectree" Then
                    EditDecTreeTSM.Visible = True
                    SolveDecTreeTSM.Visible = False
                End If
                Exit Sub
            Case "id_editdata", "id_endsolve", "id_editdectree"
                ' Leaving the solution hides every output window, returns the data form to
                ' maximized and ends the solved view with solve(4, ...).
                closingSolutions = True
                output1.Visible = False
                output2.Visible = False
                output3.Visible = False
                output4.Visible = False
                output5.Visible = False
                output6.Visible = False
                dataform.WindowState = FormWindowState.Maximized
                solve(4, success)
                rInstructionv5.ForeColor = System.Drawing.Color.Black
                cancel_was_pushed = False
                output1.Label1.Visible = False
                ' And binds tighter than Or, so this reads as (DEC submodel 4 with modelNum 4) or
                ' (INV with submodel 10 and Eldavex).
                If yext = "DEC" And submodel = 4 And modelNum = 4 Or (yext = "INV" And submodel = 10 And Eldavex = True) Then
                    resetDecAnalDatatoModel4()
                End If
                If xText <> "id_endsolve" Then
                    ' The saved cell is selected again only while bk and ba still lie inside the
                    ' grid. id_endsolve keeps the current selection and window flags.
                    If bk < dataform.Problem.RowCount And ba < dataform.Problem.ColumnCount Then
                        dataform.Problem.Rows(bk).Selected = True
                        dataform.Problem.Columns(ba).Selected = True
                    End If

                    For i = 1 To 7
                        windowIsOpen(i) = False
                    Next i
                End If

                If xText = "id_editdectree" Then
                    EditDecTreeTSM.Visible = False
                    SolveDecTreeTSM.Visible = True
                End If
                dataform.WindowState = FormWindowState.Maximized
                ' Returning to the data counts as unmodified until the user edits again.
                dataHasBeenModified = False
                Exit Sub
            Case "id_step"
                OptionsTSM.Enabled = False
                For i = 1 To 6
                    doNotActivateWindows(i) = False
                Next i
                solve(2, success)
                Exit Sub
            Case "id_save"

                UserName = SystemInformation.UserName.ToString()
                If fName <> "" Then
                    saveit(2)
                Else
                    saveit(0)
                End If
                Exit Sub

            Case "id_new"

                checkSave(i)
                If i = 2 Then Exit Sub
                ' A new problem needs a loaded module other than EXI or DIS.
                If yext = "" Or yext = "EXI" Or yext = "DIS" Then 'if nothing is loaded
                    MsgBox("You must select a module before you can begin a new problem", MsgBoxStyle.OkOnly, msgTitle)
                    Exit Sub
                End If
                If ABPOMQM5.modName = "" Then
                    Exit Sub
                End If
                fName = ""

                ' The Create dialog sets icreate, and setupdata(1) runs only when it comes back
                ' True. When submenu(0) is not empty, nothing more happens here.
                If ABPOMQM5.submenu(0) = "" Then
                    icreate = False
                    call_create = True
                    Create.btnOK.Visible = False
                    Create.btnCancelTitle.Visible = False
                    Create.ShowDialog()
                    If icreate = True Then
                        setupdata(1)
                    End If
                    StatusBarLabel1.Text = statBar1Caption
                    Exit Sub
                End If

            Case "id_open" 'cases of user accessing file menu option-open
                ' The save prompt appears only when the data has changed.
                If dataHasBeenModified Then
                    checkSave(i)
                    If i = 2 Then Exit Sub
                    MsgBox("Data file has been saved, proceeding with Open file")

                End If
OpenFile:

                file1 = "Click for module list|"
                If yext = "" Or yext = "DIS" Then
                    file1 = file1 & "*.*"
                Else
                    file1 = file1 & "*.*"
                End If
                yexpmes = yexp_permanent
                CMDialog1.Filter = modName & "(*." & LCase(yext) & ")|*." & LCase(yext) & "|All files (*.*)|*.*"
                CMDialog1.Title = "Open File (Problem)"

                If modName <> "" Then
                    CMDialog1.Filter = modName + "|*." + LCase(yext) + "|" + leftx(yexpmes, Len(yexpmes) - 1)
                Else
                    CMDialog1.Filter = "Select a module|*." + LCase(yext) + "|" + leftx(yexpmes, Len(yexpmes) - 1)
                End If


                CMDialog1.FilterIndex = 0
                ' The status bar text is swapped out while the dialog is open and restored after
                ' it closes, whether or not the user cancels.
                filters = StatusBarLabel2.Text

                StatusBarLabel2.Text = "Open File Dialog Screen"
                CMDialog1.InitialDirectory = CurDir()
                If fileLocation <> "" Then
                    CMDialog1.InitialDirectory = fileLocation
                End If

                CMDialog1.CheckFileExists = True

                CMDialog1.Multiselect = False

                ' DialogResult.Cancel and MsgBoxResult.Cancel share the value 2, so the comparison
                ' catches a cancelled dialog.
                response = CMDialog1.ShowDialog
                StatusBarLabel2.Text = filters
                If response = MsgBoxResult.Cancel Then Exit Sub
                fName = CMDialog1.FileName
                fileLocation = getfolder(fName)
                flag32 = True
                If fName <> "" Then
                    Me.Text = Progname & " - " & fName
                End If

LoadFile:
                ' node is Object, so Collapse is called late-bound on each top-level tree node.
                For Each node In TreeView1.Nodes
                    node.collapse()
                Next
                ' aboutToLoad stays True for the whole load and is cleared only at its end. Early
                ' exits before that point leave it set.
                aboutToLoad = True
                startSolving = False

                ' The module is captured before ioRead so a change of module by the file can be
                ' detected at the comparison below. Eldavex with submodel 3 or less counts as ACC,
                ' which forces setModule32.
                current_module = yext
                If Eldavex = True Then
                    If submodel <= 3 Then
                        current_module = "ACC"
                    End If
                End If

                wd = ioRead(fName)
                ' When reading fails, the load stops before any window or toolbar is changed, and
                ' the caption and fName name the problem that is still open.
                If wd = False Then
                    fName = lastName
                    Me.Text = Progname
                    If fName <> "" Then Me.Text = Progname & " - " & fName
                    Exit Sub
                End If

                ' Only output windows that have a caption are hidden.
                If cap2 <> "" Then output2.Hide()
                If cap3 <> "" Then output3.Hide()
                If cap4 <> "" Then output4.Hide()
                If cap5 <> "" Then output5.Hide()
                If cap6 <> "" Then output6.Hide()
                If capgraph <> "" Then graphout.Hide()
                If capgraph <> "" Then graphoutDummy.Hide()
                checkFrmDecTree()

                ' After a dialog open, fileLocation is reset with Path.GetDirectoryName, which
                ' gives the folder without a trailing separator.
                If flag32 Then
                    If CMDialog1.FileName <> "" Then
                        fileLocation = Path.GetDirectoryName(CMDialog1.FileName)
                    End If
                End If

                quickmod = True
                dataform.Hide()

                ' annotation is saved around setModule32 so the text read from the file survives
                ' the module switch.
                temp = annotation
                If current_module <> yext Then
                    setModule32("", 99)
                End If
                annotation = temp


                ' fName is stripped up to each backslash or slash in turn, e.g. c:\data\a.lp, then
                ' data\a.lp, then a.lp. It is then matched without regard to case against
                ' filenames(1..number_of_files). With no match, filenumber is left as it was.
                reset4files(fName)
                'check if fName is same as filename(filenumber)
                If fName <> filenames(filenumber) Then
                    Dim name_minus_path As Object
                    name_minus_path = fName
                    Do
                        itemp = Math.Max(InStr(CStr(name_minus_path), "\"), InStr(CStr(name_minus_path), "/"))
                        nameLength = Len(name_minus_path)
                        If itemp > 0 Then
                            name_minus_path = rightx(name_minus_path, nameLength - itemp)
                        Else
                            Exit Do
                        End If

                    Loop

                    For itemp = 1 To number_of_files
                        If UCase(name_minus_path) = UCase(filenames(itemp)) Then
                            filenumber = itemp
                            Exit For
                        End If
                    Next itemp
                End If

                ' The buttons are set again because filenumber may have moved to match the loaded
                ' file.
                If filenumber + 1 <= number_of_files Then
                    NextFileTSB.Enabled = True
                    NextFileTSB.ToolTipText = "Load " & filenames(filenumber + 1)
                Else
                    NextFileTSB.Enabled = False
                End If
                If filenumber - 1 > 0 Then
                    PreviousTSB.Enabled = True
                    PreviousTSB.ToolTipText = "Load " & filenames(filenumber - 1)
                Else
                    PreviousTSB.Enabled = False
                End If

                If fName <> "" Then
                    Me.Text = Progname & " - " & fName
                End If

                If fName <> "" Then
                    Me.Text = Progname & " - " & fName
                End If
                ' The row and column names are set before setupdata(2) builds the data view. DEC
                ' submodel 3 then ends any solved state with solve(4, ...).
                setRowColNames()
                graphout.Visible = False
                setupdata(2)
                graphout.Visible = False
                If yext = "DEC" And submodel = 3 Then
                    solve(4, success)
                End If

                ' With openAsSolved and a licence, the file is solved on load. All windows open
                ' afterwards, except for DEC submodel 3.
                If openAsSolved Then
                    If licensed Then
                        solve(1, success)
                        If openAllWindows And _
                           (yext <> "DEC" Or submodel <> 3) Then
                            windowopts(2)
                        End If
                    End If
                End If

                aboutToLoad = False
                ' A freshly loaded problem counts as unmodified, so closing it at once asks no
                ' save question.
                ABPOMQM5.dataHasBeenModified = False
                Exit Sub

                errmsg = "Bad file name"
                Resume OpenFile

            Case "id_exit"

                ' When checkprogclose is True, the confirmation is skipped and the program ends at
                ' once.
                If checkprogclose Then
                Else
                    If Me.WindowState = FormWindowState.Minimized Then
                        Me.WindowState = FormWindowState.Normal
                    End If
                    ' The window is restored from minimized before get_putINI(2) and the prompt.
                    get_putINI(2)

                    response = MsgBox("Do you really want to exit the program?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, msgTitle & " Quit Program")
                    If response = MsgBoxResult.Cancel Then
                        ' A cancelled exit sets be, which drops the next call to this handler.
                        be = True
                        Exit Sub
                    End If
                End If
                ' The forms are disposed before End: Mono would finalize them after it, and the
                ' Quit box owned by this window would lay it out again over toolbar images gone.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    f.Dispose()
                Next
                End


            ' Unknown commands fall through and return without action.
            Case Else

        End Select

        ' Returns before the error label so normal runs never reach the error message.
        Exit Sub

' Reached from errors raised after the next-file case set its handler, then the handler returns.
NextFileError:
        MsgBox("An unknown error has occurred when trying to access the next file. The program will continue.")

    End Sub

End Class
