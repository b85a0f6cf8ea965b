' Event handlers and helpers for the results form: toggling bold, italic and underline on the
' selected grid cells, switching the main menu set, showing the annotation panel, saving the
' problem to disk and entering or leaving full-screen mode. Most handlers read or write form-level
' state such as annotation, fname, yext, submodel, nrows and the a data array, then hand off to
' other routines like dataform.loadDataGrid or ioWrite. saveit is the main path: it runs the save
' dialog unless called with 2, settles the file name and extension, rejects read-only files, and
' calls ioWrite. For the DEC case it reshapes the data before the write and rebuilds it
' afterwards.
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.ApplicationServices


Partial Public Class results
    Inherits System.Windows.Forms.Form

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoldTSB.Click
        Dim cel As DataGridViewCell
        Dim dgv As DataGridView

        ' getActiveGrid fills dgv by reference, so dgv must be set before the loop reads
        ' SelectedCells.
        getActiveGrid(dgv)
        For Each cel In dgv.SelectedCells
            Dim style As DataGridViewCellStyle = cel.Style
            ' A cell with no font of its own follows the grid font, so the first click simply
            ' makes it bold.
            If style.Font Is Nothing Then
                cel.Style.Font = New Font(dgv.Font, FontStyle.Bold)
            Else
                ' what are current settings?
                Dim boldyes As Integer = cel.Style.Font.Bold And 1
                ' Assigning a Boolean to an Integer gives -1 for True and 0 for False, so these
                ' flags are tested with <> 0 rather than = 1.
                Dim italyes As Integer = cel.Style.Font.Italic
                Dim underlineyes As Integer = cel.Style.Font.Underline
                ' newfont collects the italic and underline state without bold, so bold can be
                ' added or dropped on its own; the new Font always takes family and size from the
                ' grid font, not from the cell's.
                Dim newfont As FontStyle = FontStyle.Regular
                If (italyes <> 0) Then newfont = FontStyle.Italic
                If (underlineyes <> 0) Then newfont = FontStyle.Underline
                ' -1 And -1 is -1, so the flags combine only when the cell is both italic and
                ' underlined.
                If ((underlineyes And italyes) <> 0) Then newfont = FontStyle.Italic Or FontStyle.Underline
                If (boldyes = 0) Then
                    cel.Style.Font = New Font(dgv.Font, newfont Or FontStyle.Bold) ' turn bold on
                Else
                    'turn bold off
                    cel.Style.Font = New Font(dgv.Font, newfont)
                End If
            End If
        Next

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles italicTSB.Click
        Dim cel As DataGridViewCell
        Dim dgv As DataGridView

        getActiveGrid(dgv)
        For Each cel In dgv.SelectedCells

            Dim style As DataGridViewCellStyle = cel.Style
            If style.Font Is Nothing Then
                cel.Style.Font = New Font(dgv.Font, FontStyle.Italic)
            Else
                ' what are current settings?
                Dim boldyes As Integer = cel.Style.Font.Bold And 1
                ' True is -1, which has every bit set, so And 2 gives 2 when italic and 0
                ' otherwise; And 1 gives 1 for bold and underline.
                Dim italyes As Integer = cel.Style.Font.Italic And 2
                Dim underlineyes As Integer = cel.Style.Font.Underline And 1
                Dim newfont As FontStyle = FontStyle.Regular
                If (boldyes > 0) Then newfont = FontStyle.Bold
                If (underlineyes <> 0) Then newfont = FontStyle.Underline
                ' Bold and underline are kept together here; the lines above keep only the last
                ' one that was set.
                If (underlineyes > 0) And (boldyes > 0) Then newfont = FontStyle.Bold Or FontStyle.Underline
                If (italyes = 0) Then
                    cel.Style.Font = New Font(dgv.Font, newfont Or FontStyle.Italic) ' turn italics on
                Else
                    'turn italic off
                    cel.Style.Font = New Font(dgv.Font, newfont)
                End If
            End If
        Next

    End Sub

    Private Sub UnderlineTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnderlineTSB.Click
        Dim cel As DataGridViewCell
        Dim dgv As DataGridView

        getActiveGrid(dgv)
        For Each cel In dgv.SelectedCells

            Dim style As DataGridViewCellStyle = cel.Style
            If style.Font Is Nothing Then
                cel.Style.Font = New Font(dgv.Font, FontStyle.Underline)
            Else
                ' what are current settings?
                Dim boldyes As Integer = cel.Style.Font.Bold And 1
                Dim italyes As Integer = cel.Style.Font.Italic And 2
                Dim underlineyes As Integer = cel.Style.Font.Underline And 1
                Dim newfont As FontStyle = FontStyle.Regular
                If (boldyes > 0) Then newfont = FontStyle.Bold
                If (italyes > 0) Then newfont = FontStyle.Italic

                ' Without this combined case, a bold and italic cell would lose bold, because the
                ' line above overwrites newfont with Italic alone.
                If (italyes > 0) And (boldyes > 0) Then
                    newfont = FontStyle.Bold Or FontStyle.Italic
                End If
                If (underlineyes = 0) Then
                    cel.Style.Font = New Font(dgv.Font, newfont Or FontStyle.Underline) ' turn underline on

                Else
                    'turn underline off
                    cel.Style.Font = New Font(dgv.Font, newfont)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the first 10 characters of the menu name are compared, case-insensitively; any name
    ''' that matches none of the four prefixes gets menutype 3.
    ''' </summary>
    Public Sub HandleMenu(ByVal menuname As String)
        Dim yfilename As String

        If UCase(leftx(menuname, 10)) = "DISPLAY AL" Then
            ' Menu type 1 names the modules but is the only branch that does not call
            ' CreateMenu32.
            menutype = 1
            nameModules32()
        ElseIf UCase(leftx(menuname, 10)) = "DISPLAY PO" Then
            menutype = 2
            nameModules32()
            CreateMenu32()
        ElseIf UCase(leftx(menuname, 10)) = "DISPLAY OM" Then
            menutype = 2
            nameModules32()
            CreateMenu32()
        ElseIf UCase(leftx(menuname, 10)) = "DISPLAY QM" Then
            menutype = 3
            nameModules32()
            CreateMenu32()
        Else
            menutype = 3
            nameModules32()
            CreateMenu32()
        End If
        yfilename = "Registration"
        ' Str puts a leading space before a positive number, so the stored value reads " 2" for
        ' menutype 2.
        INIputstring(yfilename, "menutype", Str(menutype))
        ' Resetting the module number and status text, then closing through handleFiles32, leaves
        ' no module open under the new menu.
        currentModuleNumber = 0
        StatusBarLabel1.Text = ""
        handleFiles32("id_close", 0)
    End Sub

    Private Sub snipTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles snipTSB.Click, snipTSM.Click
        ' A 32-bit process on 64-bit Windows has System32 redirected, so the sysnative alias is
        ' used to reach the real SnippingTool.
        If (Not Environment.Is64BitProcess) Then
            System.Diagnostics.Process.Start("C:\Windows\sysnative\SnippingTool.exe")
        Else
            System.Diagnostics.Process.Start("C:\Windows\system32\SnippingTool.exe")
        End If
    End Sub

    Private Sub annotateTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ANNOTATEtsm.Click, annotateTSB.Click
        ' Setting Text raises TextChanged, which writes the same value back into annotation.
        AnnotationText.Text = annotation
        ' sender may be either the menu item or the toolbar button; both are set to the inverse of
        ' the one clicked, so they stay in step.
        Dim old As Boolean = sender.checked
        ANNOTATEtsm.Checked = Not old
        annotateTSB.Checked = Not old
        LBLannotation.Visible = False
        If ANNOTATEtsm.Checked = True Then
            Frame1.Visible = True
            AnnotationText.Select()
        Else
            Frame1.Visible = False
        End If
        setFramesSizePosition()
    End Sub
    Private Sub AnnotationText_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnnotationText.LostFocus

    End Sub

    Private Sub AnnotationText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnnotationText.TextChanged
        ' Keeping annotation in sync with every edit lets the next opening of the panel restore
        ' the text.
        annotation = AnnotationText.Text
    End Sub

    Private Sub AutoFillData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoFillData.Click
        Dim irow As Integer
        'fill in some test data
        For irow = 0 To dataform.Problem.RowCount() - 1
            Dim icol As Integer
            For icol = 0 To dataform.Problem.ColumnCount() - 1
                ' Each cell gets 100 times its row plus its column, so row 2, column 3 holds 203.
                a(irow, icol) = 100 * irow + icol
            Next
        Next
        dataform.loadDataGrid()
    End Sub

    Public Sub saveit(ByVal isSaveit2 As Integer)
        Dim iback As MsgBoxResult
        Dim savefolder As String
        Dim toname As String
        Dim fi As Integer
        Dim startname As Integer
        Dim endName As Integer
        Dim virname As String
        Dim mymessage As String
        Dim icheck As Integer
        Dim dlgmess As String
ProcBegin:
        ' Passing 2 skips the dialog and saves under the current fname; any other value asks for a
        ' name first.
        If isSaveit2 <> 2 Then
            On Error Resume Next
            SaveFileDialog1.InitialDirectory = CurDir()
            If (fileLocation <> "") Then
                SaveFileDialog1.InitialDirectory = fileLocation
            End If
            fileWasSaved = True
            yext2 = yext
            If Eldavex And leftx(modname, 3) = "Acc" Then
                yext2 = "ACC"
            End If
            ' The filter is built from the module name and extension, for example "Forecasting
            ' (*.for)|*.for" when yext2 is "FOR".
            yexpmes = modname & " (*." & LCase(yext2) & ")|*." & LCase(yext2)
            toname = fname
            ' Each pass keeps the text after the first backslash, so "C:\a\b.for" becomes
            ' "a\b.for" and then "b.for", giving the dialog a bare file name.
            While (InStr(toname, "\") > 0)
                endName = Len(toname)
                startname = InStr(toname, "\")
                toname = rightx(toname, endName - startname)
            End While
            SaveFileDialog1.FileName = toname
            SaveFileDialog1.Filter = yexpmes
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.CheckPathExists = False
            dlgmess = StatusBarLabel2.Text
            StatusBarLabel2.Text = "Save File Dialog Screen"
            If (SaveFileDialog1.ShowDialog(Me)) = Windows.Forms.DialogResult.OK Then
                fileWasSaved = True
                virname = SaveFileDialog1.FileName
                savefolder = getfolder(virname)
                'handle error cases in folder name
                On Error GoTo getfoldererror
                GoTo getfolderdone
getfoldererror:
                MsgBox(ErrorToString())
getfolderdone:
                fname = SaveFileDialog1.FileName
                ' The dot is looked for only in the file-name part, so a dot in a folder name does
                ' not count as an extension.
                fi = InStr(System.IO.Path.GetFileName(fname), ".")
                If fi = 0 Then
                    fname = fname & "." & LCase(yext2)
                    virname = Dir(fname, FileAttribute.Normal)
                    If Len(virname) > 0 Then
                        mymessage = fname & vbCr & "This file already exists" & vbCr & vbCr & "Replace existing file?"
                        icheck = MsgBox(mymessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, msgTitle & " Save file/problem")
                        ' Answering No goes back to ProcBegin and shows the dialog again.
                        If icheck = vbNo Then GoTo ProcBegin
                    End If
                ElseIf UCase(rightx(fname, 4)) <> "." & UCase(yext2) Then
                    fname = fname & "." & LCase(yext2)
                End If
            Else
                Exit Sub
            End If
        End If
        ' With isSaveit2 = 2 and no current file name, nothing is written.
        If fname = "" Then Exit Sub
        ' Errors from Dir or GetAttr go to fileinvalid, which reports the name and resumes at
        ' ProcBegin with the dialog.
        On Error GoTo fileinvalid
        virname = Dir(fname, FileAttribute.Normal)
        If Len(virname) > 0 Then
            If GetAttr(fname) = FileAttribute.ReadOnly Then
                MsgBox("This file, " & fname & ", is a read only file. You must use a different file name in order to save the file.", , msgTitle)
                ' Clearing isSaveit2 makes the jump back to ProcBegin show the dialog instead of
                ' retrying the same name.
                isSaveit2 = 0
                GoTo ProcBegin
            End If
        End If
        reset4files(fname)

        ' Saveit2 includes a call to start Dec solving - need to write the output file BEFORE this
        If (yext = "DEC") And (submodel = 4) And (startSolving = True) Then
            ''' If they typed in a section to be used for myOMLab, then make a file that 
            ''' works better for them there
            On Error Resume Next
            If modelNum <> 4 Then Exit Sub
            'call results to get "perfect" inputs from solved ND tree
            a(1, 1) = decProfit
            a(2, 1) = decExcess
            a(3, 1) = decShort
            Dim ipl As Integer
            For ipl = 1 To nrows
                a(5 + ipl, 2) = decProb(ipl)
                a(5 + ipl, 1) = decValue(ipl)
                yrname(5 + ipl) = "Value" & Str(ipl)
            Next ipl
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
LABELioWRITE:
        On Error GoTo ioerror
        Dim istatus As Boolean
        istatus = ioWrite(fname)
        If istatus = True Then
            ' The modified flag is cleared here only when ioWrite reports success.
            dataHasBeenModified = False
        End If
        If (yext = "DEC") And (submodel = 4) And (startSolving = True) Then
            ' remove the "stuff" to make the file look better
            nrows = nrows - 5
            ' Taking away the 5 extra rows restores the count of values; the grid is square
            ' because every value is both an order row and a demand column.
            ncols = nrows
            Dim ijver As Integer
            ReDim decValue(nrows)
            ReDim decProb(nrows)
            ' Values and probabilities are copied out of rows 6 onward before the matrix loop
            ' below overwrites rows 1 to nrows, which overlap them when nrows is larger than 5;
            ' row 0 keeps the probabilities.
            For ijver = 1 To nrows
                yrname(ijver) = "Order" & Str(a(5 + ijver, 1))
                ycname(ijver) = "Demand=" & Trim(Str(a(5 + ijver, 1)))
                decProb(ijver) = a(5 + ijver, 2)
                decValue(ijver) = a(5 + ijver, 1)
                a(0, ijver) = decProb(ijver)
            Next
            ' The profit figures are read back before row 1 onward is overwritten.
            decProfit = a(1, 1)
            decExcess = a(2, 1)
            decShort = a(3, 1)
            Dim jvar As Integer
            ' Each cell is min(order, demand) times profit, plus the excess or short rate times
            ' the gap. With profit 5, excess -2 and short -1: order 30 and demand 20 gives 100 -
            ' 20 = 80, and order 20 and demand 30 gives 100 - 10 = 90.
            For ijver = 1 To nrows
                For jvar = 1 To nrows
                    Dim v1 As Object = decValue(ijver)
                    If decValue(jvar) < decValue(ijver) Then
                        v1 = decValue(jvar)
                    End If
                    a(ijver, jvar) = v1 * decProfit
                    If decValue(ijver) > decValue(jvar) Then
                        a(ijver, jvar) = a(ijver, jvar) + (decValue(ijver) - decValue(jvar)) * decExcess
                    End If
                    If decValue(jvar) > decValue(ijver) Then
                        a(ijver, jvar) = a(ijver, jvar) + (decValue(jvar) - decValue(ijver)) * decShort
                    End If
                Next jvar
            Next ijver
        End If
        If fname <> "" Then Me.Text = Progname & " - " & fname
        dataHasBeenModified = False
        Exit Sub
fileinvalid:
        mymessage = "Something is wrong with the file name -  " & fname & "."
        dlgmess = " Bad file name"
        MsgBox(mymessage, , msgTitle & dlgmess)
        isSaveit2 = 0
        ' Resume clears the error state and returns to the dialog with isSaveit2 set to 0.
        Resume ProcBegin
ioerror:
        mymessage = "We are having a problem with this file."
        dlgmess = " Can not save file"
        ' After this message the routine ends; fname and the title stay as they were.
        iback = MsgBox(mymessage, , msgTitle & dlgmess)
    End Sub

    Private Sub PasteFromMyOMtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteFromMyOMtsm.Click, myOMlabPasteTSB.Click, PasteFromMyomlabTSM.Click
        ' The pasted values only appear once the grid is reloaded from the data.
        myOMlabPaste.myomlabPaste(0)
        dataform.loadDataGrid()
    End Sub

    Private Sub myOMlabPasteHelpTSB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyOMlabPasteHelptsm.Click, myOMlabPasteHelpTSB.Click
        ' Only a relative file name is given, so the PDF is looked up from the current directory
        ' and opened with its associated program.
        System.Diagnostics.Process.Start("MyOMLabCopyHelp.pdf")
    End Sub

    Private Sub scrollTexts1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrollTexts1.Leave
        If iStartEdit = True Then
            ' The scroll value is stored only while editing has started.
            value1 = scrollTexts1.Value
        End If
    End Sub

    Private Sub scrollTexts1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scrollTexts1.ValueChanged
        If iStartEdit = True Then
            value1 = scrollTexts1.Value
            ' For SIM with method 4, each change also reruns the Combo1Click logic.
            If Yext = "SIM" And method = 4 Then Combo1Click()
        End If
        ' This reload runs whether or not editing has started.
        If Yext = "FOR" And submodel = 1 And method = 2 Then dataform.loadDataGrid()
    End Sub

    Private Sub FULLSCREENtsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FULLSCREENtsm.Click, fullScreenTSB.Click
        fullscreen(0)
    End Sub

    ''' <summary>
    ''' isCheckval is the toolbar visibility to apply: type 0 toggles from the current menu check,
    ''' type 1 forces full screen on (bars hidden) and any other value turns it off (bars shown).
    ''' </summary>
    Public Sub fullscreen(ByVal iType As Object)
        Dim isCheckval As Boolean

        If iType = 0 Then
            isCheckval = FULLSCREENtsm.Checked
        ElseIf iType = 1 Then
            isCheckval = False
        Else
            isCheckval = True
        End If
        ' In full screen both toggles show as checked, and the exit item is the only visible way
        ' back.
        FULLSCREENtsm.Checked = Not isCheckval
        fullScreenTSB.Checked = Not isCheckval

        toolstrip2.Visible = isCheckval
        ToolStrip1.Visible = isCheckval
        StatusPanelV5.Visible = isCheckval
        ExitFullScreenTSM.Visible = Not isCheckval
        If Yext = "DEC" And submodel = 3 Then
            SolveDecTreeTSM.Visible = ExitFullScreenTSM.Visible
            ' The decision-tree graph is redrawn for types 0, 1 and 2 so it fits the new client
            ' area; a type of 3 or more skips the redraw.
            If iType < 3 Then frmDecTree.drawGraph(False)
        End If
        If iType = 1 Then
            ' Only type 1 sets the myOMLab toolbar, from myomlabWithText and a book number of 2 or
            ' 5.
            ToolStripMyomlab.Visible = myomlabWithText And (booknumber = 2 Or booknumber = 5)
        End If
    End Sub

    Private Sub ExitFullScreenTSM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitFullScreenTSM.Click
        fullscreen(2)
    End Sub

End Class
