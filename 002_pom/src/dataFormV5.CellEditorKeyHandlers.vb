' Handles keystrokes and dropdown changes while a cell of the Problem grid is being edited,
' checking input and moving the current cell. Key-up copies the editor's text into
' currentproblemText and the cell, and for LIN, MIX and GOA passes it to problemCellUpdate and
' rebuilds the equation column. Arrow keys and Enter in the preview handler then commit that
' pending text and clear it. KeyPress filters characters by cell_input_type, turns '<', '=' and
' '>' into codes 1 to 3 in the array a for constraint columns, and handles Enter. The combobox
' handler writes the selected index into a and remembers its last row, column and index so
' repeated firings are ignored.
Imports System.Windows.Forms.DataGridView
Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text written back into the current cell when Escape is pressed.
    ''' </summary>
    Private oldEntry$

    ''' <summary>
    ''' Runs before the editing control sees a key: Escape restores the old entry, arrow keys commit
    ''' pending text, and Enter commits it and then picks the next cell itself.
    ''' </summary>
    Private Sub TextBox_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)

        ' Static, so its value survives between calls; this handler only ever sets it to False.
        Static hiddeneditswitch
        Dim keyValue As Object
        Dim i%, j%, k%, r%, c%, Endcol%, lastRow%, col%
        ' row and col hold the same values as r and c; row feeds the Endcol rules below.
        Dim row As Integer = Problem.CurrentCell.RowIndex

        col = Problem.CurrentCell.ColumnIndex
        r = Problem.CurrentCell.RowIndex
        c = Problem.CurrentCell.ColumnIndex

        lastRow = Problem.RowCount - 1

        ' Escape puts oldEntry back. For LIN and MIX, the model is updated too, and the equation
        ' text in the last column is rebuilt for that row. Grid row r maps to equation r-1 because
        ' row 0 is not an equation.
        If e.KeyCode = Keys.Escape Then
            Problem(c, r).Value = oldEntry
            If yext = "LIN" Or yext = "MIX" Then
                problemCellUpdate(r, c, oldEntry)
                If r > 0 Then cellhasbeenmodified = True : Problem(Problem.ColumnCount - 1, r).Value = lp_makeEquation(r - 1)
            End If
            ' Not treating Escape as an input key leaves the grid's own handling of it in place.
            ' The method then carries on, but none of the later key tests match Escape.
            e.IsInputKey = False
        End If

        i = r
        j = c
        ' Endcol is the last column Enter may stop in before wrapping. For example, with 6 columns
        ' in LIN it is 5-3=2 on rows 0 and 1, and 5-1=4 on later rows, so the final equation
        ' column is skipped. INV with submodel below 6 allows only column 1 on rows 0 to 4.
        Endcol = Problem.ColumnCount - 1

        If yext = "JOB" And minmaxtog = 1 And Render Then
            Endcol = Endcol - 1
        End If

        If (yext = "LIN" Or yext = "INT" Or yext = "MIX") And Val(row) <= 1 Then
            Endcol = Endcol - 3
        End If
        If (yext = "LIN" Or yext = "INT" Or yext = "MIX") And Val(row) > 1 Then
            Endcol = Endcol - 1
        End If
        If yext = "INV" And submodel < 6 And row < 5 Then
            Endcol = 1
        End If

        ' Pending text is committed only while MRPdataEntryError is clear. The flag is tested
        ' again afterwards because problemCellUpdate can set it, and the method exits early in
        ' either case.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If currentproblemText$ <> "" Then
                If MRPdataEntryError Then
                    Exit Sub
                End If
                problemCellUpdate(i, j, currentproblemText)
                currentproblemText = ""
                If MRPdataEntryError Then
                    Exit Sub
                End If
            End If
            ' Marking arrows as input keys lets the editing control receive them.
            e.IsInputKey = True
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            ' This is an attempt to clean up the problem matrix under certain circumstances
            ' where the user either unknowingly or as the result of an error enters a problem
            ' level much greater than expect.  It checks the MRPdataEntryError in the ProblemCellUpdate
            ' process.

            If MRPdataEntryError Then
                e.IsInputKey = False
                Exit Sub

            End If
            ' Commits whatever key-up stored; if that sets MRPdataEntryError, the user is told the
            ' level rule and the text is still cleared.
            problemCellUpdate(i, j, currentproblemText)
            If MRPdataEntryError Then
                Dim msg1 = "The level of the item you just entered can not be " + _
                "more than 1 greater than the level of its parent."
                Dim ans As MsgBoxResult = MsgBox(msg1, MsgBoxStyle.OkOnly, msgTitle)
            End If
            currentproblemText = ""
            ' With enterGoDown set, the default Enter handling moves the cell and this code does
            ' nothing more.
            If enterGoDown Then
                Exit Sub
            End If

            ' Instead of going back to same column go to first nonblank column instead
            If iWasHere = True Then Exit Sub

            ' iWasHere is set here, and the check just above stops any further Enter moves from
            ' this handler while it stays True.
            e.IsInputKey = True
            iWasHere = True
            ' Scans right from the current column for the first visible, writable column up to
            ' Endcol. For example, with c=1, column 2 hidden, column 3 read-only and Endcol=4, the
            ' cell moves to column 4. Passing Endcol wraps to the next row instead, in column 1 if
            ' enterColumn1 is set, otherwise column 0.
            If c < Endcol Then
                k = c
                Do
                    k = k + 1
                    If k > Endcol Then
                        If enterColumn1 Then
                            Problem.CurrentCell = Problem.Item(1, r + 1)
                        Else
                            Problem.CurrentCell = Problem.Item(0, r + 1)
                        End If
                    ElseIf Problem.Columns.Item(k).Visible = False Then
                        Continue Do
                    ElseIf Problem.Columns.Item(k).ReadOnly Then
                        Continue Do
                    Else
                        Problem.CurrentCell = Problem(k, r)
                        hiddeneditswitch = False
                    End If
                    Exit Do
                Loop
            ElseIf r < lastRow Then
                If enterColumn1 Then
                    Problem.CurrentCell = Problem.Item(1, r + 1)
                Else
                    Problem.CurrentCell = Problem.Item(0, r + 1)
                End If
            Else
                ' Enter on the final cell saves and/or solves, as the enterSave and enterSolve
                ' flags say.
                If enterSave Then
                    results.handleFiles32("id_saveas", 0)
                End If
                If enterSolve Then
                    results.solve(1, keyValue)
                End If
            End If


            currentproblemText = ""
        End If

    End Sub
    ''' <summary>
    ''' Stores a dropdown choice in the model array a, mapping the grid row to the model row
    ''' differently for each problem type.
    ''' </summary>
    Private Sub ComboBox_SelectedindexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Static values remembering the last handled row, column and index; an identical repeat
        ' event is ignored.
        Static currentRow, currentCol, currentIndex
        Dim i%, j%
        Dim k As Integer = CType(sender, ComboBox).SelectedIndex

        ' The following prevents this event proc from recurring when it was initiated
        ' Within this procedure.

        ' This is an attempt to control an apparent bug regarding the comboboxes.
        ' It appears that when you select the first row in the problem area or
        ' any row for that matter, after the second time it tries to change the cell to
        ' selindex + 1 regardless of what you intend.

        i = Problem.CurrentCell.RowIndex
        j = Problem.CurrentCell.ColumnIndex

        If i = currentRow And j = currentCol And k = currentIndex Then
            Exit Sub
        End If
        ' End of  bug control

        Select Case yext
            ' LIN grid row i is model row i-1, and index+1 is stored, so the first entry becomes
            ' 1, the same code KeyPress uses for '<'.
            Case "LIN"
                a(i - 1, j) = k + 1
            ' BRE rows map to the model with no offset.
            Case "BRE"
                a(i, j) = k + 1
            ' For MIX and INT in a column above 0, the second If overwrites the first with k+1. In
            ' column 0, the first If's value stays in column 0 (k, or k+1 on the last row), and
            ' k+1 is copied into every other column of that model row.
            Case "MIX", "INT"
                If i = Problem.RowCount - 1 Then
                    a(i - 1, j) = k + 1
                Else
                    a(i - 1, j) = k
                End If
                If j > 0 Then
                    a(i - 1, j) = k + 1
                Else
                    For j = 1 To Problem.Columns.Count - 1
                        a(i - 1, j) = k + 1
                    Next j
                    ' Restores j after the loop so the remembered column is the real current one.
                    j = Problem.CurrentCell.ColumnIndex
                End If
        End Select
        ' Keep track of what has been selected so we won't get into an infinite loop
        ' when comboboxes are clicked on.
        currentRow = i
        currentCol = j
        currentIndex = k

    End Sub

    ''' <summary>
    ''' Mirrors each keystroke of the editor into the current cell and, for LP-style models, into
    ''' the model.
    ''' </summary>
    Private Sub textbox_keyup(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim s$ = sender.ToString
        Dim i As Integer = Len(s)
        Dim ii As Integer = InStr(s, ":")
        Dim jj As Integer, j As Integer

        jj = Problem.CurrentCell.RowIndex
        j = Problem.CurrentCell.ColumnIndex
        ' TextBox.ToString ends in "Text: " followed by the contents, so everything after the
        ' first colon is kept, including the space that follows it.
        currentproblemText = Strings.Right(s$, i - ii)

        If yext = "INV" And jj = 2 And j = 1 Then Problem.CurrentCell.Value = currentproblemText
        Problem.CurrentCell.Value = currentproblemText

        ' LIN, MIX and GOA update the model on every key. An edit in row 0 rebuilds the equation
        ' text of every row from 1 to RowCount-1, while other rows rebuild only their own.
        If yext = "LIN" Or yext = "MIX" Or yext = "GOA" Then
            problemCellUpdate(jj, j, currentproblemText)
            If jj > 0 Then
                Problem(Problem.ColumnCount - 1, jj).Value = lp_makeEquation(jj - 1)
            Else
                For ii = 1 To Problem.RowCount - 1
                    Problem(Problem.ColumnCount - 1, ii).Value = lp_makeEquation(ii - 1)
                Next ii
            End If
        End If

    End Sub
    ''' <summary>
    ''' Filters each typed character by cell type and problem type, rejecting it by replacing
    ''' KeyChar or setting Handled, and treats Enter as a request to move on.
    ''' </summary>
    Private Sub TextBox_keyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Static hiddeneditswitch
        Dim keyletter$, LegalChars$, msg$
        Dim keyValue As Integer
        Dim row As Integer = Problem.CurrentCell.RowIndex
        Dim NumEventsParam
        Dim col As Integer = Problem.CurrentCell.ColumnIndex
        Dim hideExit, CRcol
        Dim r%, Endcol%

        LegalChars = ""

        ' hideExit keeps the previous key code and lastkey_pressed receives the new one; comparing
        ' the two detects the same key pressed twice.
        hideExit = lastkey_pressed
        lastkey_pressed = Asc(e.KeyChar)
        cellhasbeenmodified = True
        dataHasBeenModified = True

        ' The LIN/MIX constraint column is ColumnCount-3 from grid row 2. '<' stores 1, '=' stores
        ' 2 and '>' stores 3, and '=' leaves the typed text as the cell value. Any other key shows
        ' a message, redisplays the stored symbol and reloads the grid. A second identical bad key
        ' is swallowed silently.
        If (yext = "LIN" Or yext = "MIX") And col = Problem.ColumnCount - 3 And row >= 2 Then ' deal with combo boxes here.
            Select Case e.KeyChar
                Case "<"
                    a(row - 1, col) = 1
                    Me.Problem(col, row).Value = "<="
                    Exit Sub
                Case "="
                    a(row - 1, col) = 2
                    Exit Sub
                Case ">"
                    a(row - 1, col) = 3
                    Me.Problem(col, row).Value = ">="
                    Exit Sub
                Case Else
                    If lastkey_pressed = hideExit Then
                        e.Handled = True
                        Exit Sub
                    End If
                    MsgBox("You must enter '<', '=' or '>' or use the dropdown box", MsgBoxStyle.OkOnly, Nothing)

                    Select Case a(row - 1, col)
                        Case 1
                            Me.Problem(col, row).Value = "<="
                        Case 2
                            Me.Problem(col, row).Value = "="
                        Case 3
                            Me.Problem(col, row).Value = ">="
                    End Select
                    loadDataGrid()
                    e.Handled = True 'prevent the beep tone
                    Exit Sub

            End Select
        End If
        ' GOA keeps the same codes in column ColumnCount-2 from grid row 1, but a bad key only
        ' shows a message and is not suppressed.
        If yext = "GOA" And col = Problem.ColumnCount - 2 And row >= 1 Then
            ' deal with combo boxes here.
            Select Case e.KeyChar
                Case "<"
                    a(row - 1, col) = 1
                    Me.Problem(col, row).Value = "<="
                    Exit Sub
                Case "="
                    a(row - 1, col) = 2
                    Exit Sub
                Case ">"
                    a(row - 1, col) = 3
                    Me.Problem(col, row).Value = ">="
                    Exit Sub
                Case Else
                    MsgBox("You must enter '<', '=' or '>'", MsgBoxStyle.OkOnly, Nothing)
                    Exit Sub
            End Select
        End If



        Select Case hideExit
            Case Nothing
            Case 0
                Exit Sub
        End Select

        ' Backspace in a type 0 cell is turned into a null character so it cannot delete anything.
        If lastkey_pressed = 8 Then ' backspace
            If cell_input_type = 0 Then
                e.KeyChar = vbNullChar
                msg = "Backspace is an illegal character for this cell."
                msg = msg & " This cell can not be changed."
                MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle & " Input Problem")
            End If
        End If

        r = Problem.CurrentCell.RowIndex
        Endcol = Problem.CurrentCell.ColumnIndex


        ' Enter: CRcol is the last column the scan may reach. It is reduced by 2 on rows 0 and 1
        ' for LIN, INT and MIX, and by 1 on those rows for other types.
        If lastkey_pressed = 13 Then

            keyValue = Problem.CurrentCell.ColumnIndex
            CRcol = Problem.ColumnCount - 1
            If yext = "LIN" Or yext = "INT" Or yext = "MIX" Then
                If Val(r) <= 1 Then
                    CRcol = CRcol - 2
                End If
            Else
                If Val(r) <= 1 Then
                    CRcol = CRcol - 1
                End If
            End If
            If yext = "INV" And submodel < 6 And r < 5 Then
                CRcol = 1
            End If
            ' The loop repeats only while the scan lands on hidden or read-only columns. Every
            ' other branch exits after one pass.
            While True 'enter may not work on correct column
                If yext = "BRE" And submodel = 2 Then
                    If r < 2 Then
                        r = r + 1
                    End If
                    Exit While
                ElseIf keyValue < CRcol Then
                    keyValue = keyValue + 1

                    If Problem.Columns.Item(keyValue).Visible = False Then
                        ' Any additional columns here should be placed
                        ' in a subsequent elseif so as to leave the last else
                        ' at the bottom as the final result if additional columns
                        ' are added in the future.
                    ElseIf Problem.Columns.Item(keyValue).ReadOnly Then
                    Else
                        hiddeneditswitch = False
                        Exit While
                    End If
                ElseIf yext = "AGG" And (r >= nrows - 1) Then
                    SendKeys.Send("{down}")
                    e.KeyChar = Chr(0)
                    Exit While
                ElseIf yext = "LAY" And (1 + r + 1 = nrows / 2) Then
                    SendKeys.Send("{down}")
                    SendKeys.Send("{down}")
                    SendKeys.Send("{down}")
                    Exit While
                ElseIf r < Problem.RowCount - 1 Then
                    SendKeys.Send("{down}")
                    e.KeyChar = Chr(0)
                    ' INV submodel 5 jumps from rows 3 to 5 to column 2 of row 5. From row 5 on,
                    ' it sets a(row+1,1) to a(row,2)+1 and shows that value in column 1 of the
                    ' current row.
                    If yext = "INV" And submodel = 5 Then
                        If r >= 3 And r <= 5 Then
                            Problem.CurrentCell = Problem(2, 5)
                            r = 5
                        ElseIf r >= 5 Then
                            row = r
                            a(row + 1, 1) = a(row, 2) + 1
                            Problem(1, row).Value = a(row + 1, 1)
                            Endcol = 2 ' SO THAT IT WON'T JUMP UP TO COLUMN 1
                        End If
                    End If
                    hiddeneditswitch = False
                    Exit While
                Else
                    ' On the last row the pending text is committed, and a save is run if
                    ' enterSave is set. hiddeneditswitch then blocks repeating this on later Enter
                    ' presses.
                    If hiddeneditswitch = False Then
                        problemCellUpdate(r, Endcol, currentproblemText)
                        If enterSave Then
                            results.handleFiles32("id_saveas", 0)
                        End If
                    End If
                    hiddeneditswitch = True
                    Exit While
                End If
            End While

            ' Clearing KeyChar keeps the Enter character out of the cell.
            e.KeyChar = Chr(0)
        End If
        ' Commas and double quotes are rejected in every cell, before the verify switch is
        ' checked.
        If lastkey_pressed = 44 Then 'Comma
            e.KeyChar = Chr(0)
            beepit()
            msg$ = "Commas are illegal characters for any cell."
            MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle & " Input Problem")
            Exit Sub
        End If

        If lastkey_pressed = 34 Then ' Double quotes
            e.KeyChar = Chr(0)
            beepit()
            msg$ = "Double quotation marks are illegal characters for any cell."
            MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle & " Input Problem")
            Exit Sub
        End If

        ' With verify off, no character filtering or range check takes place.
        If verify = False Then Exit Sub

        ' Chooses the allowed characters for the cell's input type; type 6 skips filtering and
        ' goes straight to the range check.
        Select Case cell_input_type

            Case 0, 11 'fit everything
                LegalChars = ""

            Case 1
                LegalChars = "0123456789.+-"

            Case 2, 3, 9 'Nonnegative real
                LegalChars$ = "0123456789."

            Case 4 'Integer but can be negative
                LegalChars$ = "0123456789+-"

            Case 5, 7, 10 'Nonnegative integer
                LegalChars$ = "0123456789"

            Case 6 'String
                'Allow everything to go through
                GoTo Check_Range
            Case 8 ' convert to a number between 0 and 1
                LegalChars = "0123456789.%"


        End Select
        keyletter$ = Chr(CInt(hideExit))
        ' The character actually typed replaces the value set on the previous line.
        keyletter$ = (e.KeyChar)
        If InStr(LegalChars, keyletter$) <= 0 Then
            ' In the constraint column, '<', '=' and '>' become comboboxChange indexes 0, 1 and 2,
            ' and the cursor moves one column right.
            If (yext = "LIN" Or yext = "INT" Or yext = "MIX" Or yext = "GOA") And Endcol = Problem.ColumnCount - 3 Then
                NumEventsParam = InStr("<=>", keyletter$)
                If NumEventsParam > 0 Then
                    comboboxChange(NumEventsParam - 1)
                    Dim r1 = Problem.CurrentCell.RowIndex
                    Dim c1 = Problem.CurrentCell.ColumnIndex
                    Problem.CurrentCell = Problem.Item(c1 + 1, r1)

                    e.KeyChar = Chr(0)
                    Exit Sub
                End If
                e.KeyChar = vbNullChar
            ElseIf yext = "TRA" And UCase(keyletter) = "X" And r > 0 And Endcol > 0 And r < nrows And Endcol < ncols Then
                GoTo Check_Range
            ElseIf yext = "ASS" And UCase(keyletter) = "X" And r > 0 And Endcol > 0 And r < nrows And Endcol < ncols Then
                GoTo Check_Range
            ElseIf yext = "DEC" And submodel = 1 And r = 1 And keyletter = "=" Then
                For col = 1 To ncols
                    a(0, col) = 1 / ncols
                Next col
                e.KeyChar = Chr(0)
                loadDataGrid()
                Problem.CurrentCell = Problem.Item(0, 2)
                Problem.Refresh()
                GoTo Check_Range
            End If

            ' Codes above 32, except apostrophe (39) and '1' (49), produce a message that explains
            ' the cell's type. Control characters and space are dropped without a message.
            If lastkey_pressed > 32 And lastkey_pressed <> 39 And lastkey_pressed <> 49 Then
                System.Windows.Forms.Application.DoEvents()
                keyletter$ = Chr(CInt(lastkey_pressed))
                msg$ = "'" & keyletter$ & "' is an illegal character for this cell."
                ' The listing of special aspects of specific cells has
                ' germinated here simply through the accumulation of experience.
                ' Modularization would be good here and latter for more maintenance.
                ' However, at this point with little experience, it is better to
                ' put specific notes with the specific cells here.
                Select Case cell_input_type
                    Case 0
                        msg$ = msg$ & " This cell can not be changed."
                        If yext = "WAI" And r = 3 Then
                            msg$ = msg$ & " You have chosen a single server model but you are trying to change the number of servers."
                        End If
                    Case 1
                        msg$ = msg$ & " Any real value is permissible."
                    Case 2
                        msg$ = msg$ & " Any nonnegative value is permissible."
                    Case 3
                        msg$ = msg$ & " This is a probability so it must be between 0 and 1."
                    Case 4
                        msg$ = msg$ & " This must be an integer."
                    Case 5
                        msg$ = msg$ & " This must be a nonnegative integer."
                    Case 6
                        msg$ = msg$ & " Almost any character is permissible."
                End Select
                ' A character already cleared earlier gets no beep or message.
                If e.KeyChar = Chr(0) Then Exit Sub
                beepit()
                MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle & " Input Problem")
                e.KeyChar = vbNullChar
                Exit Sub
            End If
        End If

' Only type 99 is checked here: if the cell's stored value is above 1, a warning is shown and the
' key becomes character code 19.
Check_Range:
        Select Case cell_input_type
            Case 0, 1, 2
            Case 3 ' Must be between 0 and 1.

            Case 4, 5, 6
            Case 99
                If Val(Problem(Endcol, r).Value) > 1.0 Then
                    msg$ = "This is supposed to be a number between 0 and 1. " + _
                      "It can not be greater than 1!"
                    MsgBox(msg, MsgBoxStyle.Exclamation, msgTitle & " Input Problem")
                    e.KeyChar = Chr(19)
                End If
        End Select

        ' Reached only by characters that were accepted, so the cell is marked as being edited and
        ' modified.
        iStartEdit = True
        cellhasbeenmodified = True

    End Sub

End Class
