' Saving the form's current problem runs through these routines. checkSave asks whether modified
' data should be kept, and saveItv5 picks the target file, either through the save dialog or from
' the current fName. It then adds the model extension, handles existing and read-only files, and
' writes the data through ioWrite. Folder changes are written to the INI file and followed by
' set_nextFile, here and in getfolder. For a DEC submodel 4 that is solving, the matrix is
' reshaped into a parameter list before the write and rebuilt afterwards. The routines share form
' state such as fName, fileLocation and dataHasBeenModified.
Partial Public Class results
    Inherits System.Windows.Forms.Form

    Public Function getfolder(ByVal filename As String) As String

        Dim lenstr As Integer
        Dim icount As Integer

        lenstr = Len(filename)
        ' The scan runs backwards to find the last backslash or slash. The folder is everything
        ' before it, and it is written to the INI file only when it differs from fileLocation. A
        ' name with neither returns Nothing.
        For icount = lenstr To 1 Step -1
            If Mid(filename, icount, 1) = "\" Or Mid(filename, icount, 1) = "/" Then
                ' leftx keeps the characters before the separator, so "C:\data\x.dec" with its
                ' last "\" at position 8 gives "C:\data".
                getfolder = DrawDeclIOV5.leftx(filename, icount - 1)
                If getfolder = fileLocation Then
                    'No change was made
                Else
                    fileLocation = getfolder
                    Dim sec As String = "File Location"
                    INIputstring(sec, "Data Directory", fileLocation)
                End If
                ' set_nextFile runs whenever a separator is found, even if the folder did not
                ' change.
                set_nextFile()
                Return getfolder
            End If
        Next icount
        Return getfolder
    End Function


    ''' <summary>
    ''' Closes a decision-tree view that no longer fits the model, then asks about unsaved data
    ''' through the errors(6) prompt. Yes and No both clear dataHasBeenModified. Cancel sends 2 back
    ''' through the ByRef hfType.
    ''' </summary>
    Public Sub checkSave(ByRef hfType As Integer)

        Dim answer As Integer

        checkFrmDecTree()

        If dataHasBeenModified Then
            emes1 = ""
            answer = errors(6, emes1)
            If answer = MsgBoxResult.Yes Then
                ' Mode 2 is passed when the data already has a file name, and mode 0 when it has
                ' none.
                If fName <> "" Then
                    saveit(2)
                Else
                    saveit(0)
                End If
                dataHasBeenModified = False
            ElseIf answer = MsgBoxResult.No Then
                dataHasBeenModified = False
            ElseIf answer = MsgBoxResult.Cancel Then
                hfType = 2
                If hfType = 25 Then
                    hfType = 0
                    Exit Sub
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Any iEnter other than 2 shows the save dialog. The value 2 saves straight to the current
    ''' fName. The outer loop repeats until a target that is missing or writable is found.
    ''' </summary>
    Public Sub saveItv5(ByVal iEnter As Integer)

        Dim ans As Integer
        Dim off2 As Integer
        Dim icount As Integer
        Dim emesx As String
        Dim tle As String
        Dim rmesx As String
        Dim savestatus1 As String
        Dim teststr As String
        Dim ioW As Integer
        Dim iocount As Integer
        Dim dectemp As Object

SaveItStart:
        Do    'Start of outer most loop

            If iEnter <> 2 Then
                ' Errors during dialog setup are ignored until the handler is switched to
                ' SaveItException before the write.
                On Error Resume Next
                SaveFileDialog1.InitialDirectory = CurDir()
                If fileLocation <> "" Then
                    SaveFileDialog1.InitialDirectory = fileLocation
                End If

                fileWasSaved = True
                yext2 = yext
                ' Acc models under Eldavex save with the ACC extension in place of yext.
                If Eldavex And leftx(modname, 3) = "Acc" Then
                    yext2 = "ACC"
                End If
                ' A model named "Acc1" saving with yext2 "ACC" gets the filter "Acc1
                ' (*.acc)|*.acc".
                yexpmes = modname & " (*." & LCase(yext2) & ")|*." & LCase(yext2)
                SaveFileDialog1.FileName = fName
                SaveFileDialog1.Filter = yexpmes
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.Title = "Save File/Problem"
                savestatus1 = StatusBarLabel2.Text
                StatusBarLabel2.Text = "Save File Dialog Screen"
                ' A cancelled dialog restores the status text, marks the file as not saved and
                ' writes nothing.
                If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    StatusBarLabel2.Text = savestatus1
                    fileWasSaved = False
                    Exit Sub
                End If
                fileWasSaved = True
                ' The INI entry and set_nextFile are updated only when the chosen folder differs
                ' from fileLocation.
                If fileLocation <> System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName) Then
                    fileLocation = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
                    Dim sec As String = "File Location"
                    INIputstring(sec, "Data Directory", fileLocation)
                    set_nextFile()
                End If

                fName = SaveFileDialog1.FileName
                ' Only the file-name part is searched, so dots in folder names do not count. A
                ' result of 0 means there is no extension.
                off2 = InStr(System.IO.Path.GetFileName(fName), ".")
                dectemp = LCase(yext2)
                If off2 = 0 Then
                    fName = fName & "." & LCase(dectemp)
                    teststr = Dir(fName, FileAttribute.Normal)
                    If Len(teststr) > 0 Then
                        rmesx = fName & vbCr & "This file already exists" & vbCr & vbCr & _
                        "Replace existing file?"
                        tle = msgTitle & " Save file/problem"
                        ans = MsgBox(rmesx, MsgBoxStyle.YesNo + MsgBoxStyle.Question, tle)
                        ' Answering No re-opens the dialog by restarting the loop.
                        If ans = MsgBoxResult.No Then Continue Do   'restart the loop at the top
                    End If
                Else
                    ' The last four characters are compared with "." plus the extension, so
                    ' "plan.txt" for a DEC model becomes "plan.txt.dec".
                    If UCase(rightx(fName, 4)) <> "." & UCase(dectemp) Then
                        'make sure that it ends in the extension of the model.
                        fName = fName & "." & LCase(dectemp)
                    End If
                End If
            End If    'end of new model loop

            If fName = "" Then Exit Sub
            On Error GoTo SaveItException
            'Write it to the disk.
            teststr = Dir(fName, FileAttribute.Normal)
            ' An existing read-only file shows a message and goes round the loop again. A missing
            ' or writable file leaves the loop.
            If Len(teststr) > 0 Then
                If (GetAttr(fName) And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                    MsgBox("This file, " & fName & ", is a read only file. You must use a different file name in order to save the file.", MsgBoxStyle.OkOnly, msgTitle)
                Else
                    Exit Do
                End If
            Else : Exit Do
            End If
        Loop

        reset4files(fName)
        ' The payoff matrix is temporarily replaced for the write. Rows 1 to 3 hold profit, excess
        ' and short per unit, and rows 6 onward hold each value and probability. With nrows 3 this
        ' writes 8 rows and 2 columns.
        If yext = "DEC" And submodel = 4 And startSolving Then
            'change the data to an npv type of matrix.
            'These data are permanently changed.
            On Error Resume Next
            ' When modelNum is not 4, the routine returns here without writing.
            If modelNum <> 4 Then Exit Sub
            a(1, 1) = decProfit
            a(2, 1) = decExcess
            a(3, 1) = decShort
            For icount = 1 To nrows
                a(5 + icount, 2) = decProb(icount)
                a(5 + icount, 1) = decValue(icount)
                yrname(5 + icount) = "Value" & Str(icount)
            Next icount
            yrname(4) = ""
            yrname(5) = "Probabilities"
            nrows = nrows + 5
            ncols = 2
            yrname(1) = "Profit per unit"
            yrname(2) = "Profit per unit EXCESS"
            yrname(3) = "Profit per unit SHORT"
            ycname(1) = "Parameter"
            ycname(2) = "Value"

        End If
        ioW = ioWrite(fName)
        ' After the write, the values and probabilities are read back from rows 6 onward, nrows is
        ' restored and the matrix becomes square again. Row 0 receives the probabilities as
        ' Single.
        If yext = "DEC" And submodel = 4 And startSolving Then
            nrows = nrows - 5
            ncols = nrows
            ReDim decValue(nrows)
            ReDim decProb(nrows)
            For icount = 1 To nrows
                yrname(icount) = "Order" & Str(a(5 + icount, 1))
                ycname(icount) = "Demand=" & Trim(Str(a(5 + icount, 1)))
                decProb(icount) = a(5 + icount, 2)
                decValue(icount) = a(5 + icount, 1)
                a(0, icount) = CSng(decProb(icount))
            Next icount
            decProfit = a(1, 1)
            decExcess = a(2, 1)
            decShort = a(3, 1)
            'make it normal again
            For icount = 1 To nrows
                For iocount = 1 To nrows
                    dectemp = decValue(icount)
                    If decValue(iocount) < decValue(icount) Then
                        dectemp = decValue(iocount)
                    End If
                    a(icount, iocount) = dectemp * decProfit
                    If decValue(icount) > decValue(iocount) Then
                        a(icount, iocount) = a(icount, iocount) + _
                            (decValue(icount) - decValue(iocount)) * decExcess
                    End If
                    If decValue(iocount) > decValue(icount) Then
                        a(icount, iocount) = a(icount, iocount) + _
                            (decValue(iocount) - decValue(icount)) * decShort
                    End If
                Next iocount
            Next icount

        End If
        ' After a save, the title bar shows the program name and the saved path.
        If fName <> "" Then
            Me.Text = Progname & " - " & fName
        End If
        dataHasBeenModified = False
        Exit Sub
' A file error shows the bad-name message, closes the form and resumes at SaveItStart.
SaveItException:
        emesx = "Something is wrong with the file name -  " & fName & "."
        tle = " Bad file name"
        MsgBox(emesx, MsgBoxStyle.OkOnly, msgTitle & tle)
        Me.Close()
        Resume SaveItStart

    End Sub


    ''' <summary>
    ''' Hides the decision-tree window, its menu items and the full-screen mode when that window is
    ''' showing but the model is no longer DEC submodel 3.
    ''' </summary>
    Public Sub checkFrmDecTree()

        If frmDecTree_Visible And _
            (yext <> "DEC" Or submodel <> 3) Then
            frmDecTree.Hide()
            ExitFullScreenTSM.Visible = False
            SolveDecTreeTSM.Visible = False
            EditDecTreeTSM.Visible = False
            fullscreen(2)
        End If

    End Sub


    ''' <summary>
    ''' Clears all seven decimal buttons and then checks the one matching maxDecimal. A value
    ''' outside 0 to 6 leaves them all unchecked.
    ''' </summary>
    Public Sub setMaxDecimal()
        Dec0TSB.Checked = False
        Dec1TSB.Checked = False
        Dec2TSB.Checked = False
        Dec3TSB.Checked = False
        Dec4TSB.Checked = False
        Dec5TSB.Checked = False
        Dec6TSB.Checked = False
        Select Case maxDecimal
            Case 0
                Dec0TSB.Checked = True
            Case 1
                Dec1TSB.Checked = True
            Case 2
                Dec2TSB.Checked = True
            Case 3
                Dec3TSB.Checked = True
            Case 4
                Dec4TSB.Checked = True
            Case 5
                Dec5TSB.Checked = True
            Case 6
                Dec6TSB.Checked = True
        End Select
    End Sub

End Class
