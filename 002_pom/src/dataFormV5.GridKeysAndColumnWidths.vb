' Handles keyboard entry and layout for the Problem grid, steered by the active model code
' DrawDeclIOV5.yext, its submodel, and option flags on ABPOMQM5. On Enter, KeyDown picks the next
' cell; on Delete, it blanks the selected cells. KeyPress checks each typed character against the
' set allowed for ABPOMQM5.cell_input_type. Each time the grid becomes visible, loadDataGrid
' reloads all rows from the model. When focus leaves the grid, the current cell is written back
' through problemCellUpdate, except for LIN rows, where the row's equation is rebuilt instead.
' setColumnWidths rescales chosen columns for each model type.
Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form

    Public Sub Problem_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Problem.KeyDown
        Dim found As Boolean = True
        Dim iColumn As Integer
        Dim iRow As Integer
        Dim i, j, m, n As Integer
        Dim rowcount As Integer
        Dim colcount As Integer
        Dim cell As DataGridViewCell
        iRow = Problem.CurrentCell.RowIndex
        iColumn = Problem.CurrentCell.ColumnIndex
        ' Enter or Tab in the bottom-right cell ends data entry. For a 5-row by 4-column grid that
        ' is row 4, column 3. The key is suppressed, the file is saved and/or solved as enterSave
        ' and enterSolve ask, and the sub returns before any navigation.
        If (iRow = Problem.RowCount - 1 And iColumn = Problem.ColumnCount - 1) And (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab) Then
            e.SuppressKeyPress = True
            If ABPOMQM5.enterSave = True Then results.handleFiles32("id_saveas", 0)
            If ABPOMQM5.enterSolve = True Then results.solve(1, found)
            Application.DoEvents()
            Exit Sub
        End If
        ' Delete does not return here; it falls through to the Enter test and ends by clearing
        ' SuppressKeyPress. Each blank is reported to problemCellUpdate as (row, column), while
        ' the grid indexer takes (column, row).
        If (e.KeyCode = Keys.Delete) Then
            For j = 0 To Problem.RowCount - 1
                For i = 0 To Problem.ColumnCount - 1
                    If Problem(i, j).Selected Then
                        Problem(i, j).Value = ""
                        Problem(i, j).Selected = False
                        cellhasbeenmodified = True
                        problemCellUpdate(j, i, "")
                    End If
                Next
            Next
            ' The current cell is blanked too, even when it was not selected, and is put into edit
            ' mode.
            Problem(iColumn, iRow).Value = ""
            Problem(iColumn, iRow).Selected = False
            Problem.BeginEdit(True)
        End If
        ' m is the index of the last column. The branches below use it to mean "end of row".
        m = Problem.ColumnCount - 1
        If e.KeyCode = Keys.Enter Then
            colcount = Problem.ColumnCount ' Number of columns
            rowcount = Problem.RowCount    ' Number of rows
            cell = Problem.CurrentCell     ' Selected cell
            n = Problem.CurrentCell.ColumnIndex
            ' The model-specific cases are tested first. A grid that matches one of them never
            ' reaches the generic scan to the right.
            If ABPOMQM5.enterGoDown = False Then
                ' BRE submodel 2: Enter from row 0 goes to column 2 of row 1, and from any other
                ' row to column 3 of row 2, whatever the column.
                If DrawDeclIOV5.yext = "BRE" And DrawDeclIOV5.submodel = 2 Then
                    If iRow < 1 Then
                        Problem.CurrentCell = Problem(2, 1)
                    Else
                        Problem.CurrentCell = Problem(3, 2)
                    End If
                ElseIf (DrawDeclIOV5.yext = "LIN" Or DrawDeclIOV5.yext = "MIX") And iRow <= 1 And iColumn >= DrawDeclIOV5.ncols - 2 Then
                    Problem.CurrentCell = Problem(0, iRow + 1)
                    ' LIN or MIX, in the first two rows and at column ncols-2 or beyond: the
                    ' cursor wraps to the next row. The assignment to column 0 just above is
                    ' replaced here by column 1 when enterColumn1 is set.
                    If ABPOMQM5.enterColumn1 = True Then
                        Problem.CurrentCell = Problem(1, iRow + 1)
                    Else
                        Problem.CurrentCell = Problem(0, iRow + 1)
                    End If
                ElseIf DrawDeclIOV5.yext = "LAY" And iRow = (DrawDeclIOV5.nrows / 2) - 2 And iColumn = m Then
                    Problem.CurrentCell = Problem(0, cell.RowIndex + 3)
                ElseIf DrawDeclIOV5.yext = "LAY" And cell.RowIndex >= DrawDeclIOV5.nrows / 2 And cell.ColumnIndex = m - 1 Then
                    Problem.CurrentCell = Problem(0, cell.RowIndex + 1)
                ElseIf DrawDeclIOV5.yext = "AGG" And iRow >= DrawDeclIOV5.nrows - 1 And iColumn = m Then
                    Problem.CurrentCell = Problem(7, cell.RowIndex + 1)
                ElseIf DrawDeclIOV5.yext = "INV" And DrawDeclIOV5.submodel = 5 Then    'inventory EOQ with temp production run
                    j = cell.RowIndex
                    Select Case j
                        Case 0, 1
                            Problem.CurrentCell = Problem(1, iRow + 1)
                        Case 2
                            Problem.CurrentCell = Problem(2, 5)
                        Case Is >= 5
                            If cell.ColumnIndex = 3 Then
                                Problem.CurrentCell = Problem(1, cell.RowIndex + 1)
                            ElseIf cell.ColumnIndex = 2 Then
                                ' Leaving column 2 copies its value into column 1 of the next row.
                                ' The guard stops this at the last row.
                                Problem.CurrentCell = Problem(3, cell.RowIndex)
                                If cell.RowIndex < Problem.RowCount - 1 Then
                                    Problem(1, cell.RowIndex + 1).Value = Problem(2, cell.RowIndex).Value
                                End If
                            ElseIf cell.ColumnIndex = 1 Then
                                Problem.CurrentCell = Problem(2, cell.RowIndex)
                            End If
                    End Select
                ElseIf n < m Then
                    n = Problem.CurrentCell.ColumnIndex
                    Do While n < Problem.ColumnCount - 1
                        n = n + 1
                        ' The GoTo skips hidden or read-only columns without leaving the loop.
                        If Not Problem.Columns(n).Visible Or Problem.Columns(n).ReadOnly Then
                            GoTo continuedo
                        End If
                        Problem.CurrentCell = Problem(n, cell.RowIndex)
                        e.Handled = True
                        Exit Sub
continuedo:
                    Loop
                    If iRow < Problem.RowCount - 1 Then        'bottom row?
                        If ABPOMQM5.enterColumn1 = True Then
                            Problem.CurrentCell = Problem(1, iRow + 1)
                        Else
                            Problem.CurrentCell = Problem(0, iRow + 1)
                        End If
                    End If
                Else
                    If ABPOMQM5.enterColumn1 = True Then
                        Problem.CurrentCell = Problem(1, cell.RowIndex + 1)
                    Else
                        Problem.CurrentCell = Problem(0, cell.RowIndex + 1)
                    End If
                End If
            Else 'GO DOWN--enterGoDown=TRUE
                ' Go-down mode: at the bottom row, the cursor moves to the top of the next column.
                ' Enter in the bottom-right cell has already returned above, so the column test
                ' holds whenever Enter reaches this point.
                If cell.RowIndex = rowcount - 1 Then
                    If cell.ColumnIndex < colcount - 1 Then
                        Problem.CurrentCell = Problem(cell.ColumnIndex + 1, 0)
                    End If
                Else
                    ' Move down within current column
                    Problem.CurrentCell = Problem(cell.ColumnIndex, cell.RowIndex + 1)
                End If
                e.Handled = True
            End If
            ' Every Enter path marks the key handled, so the grid's own Enter movement does not
            ' add to the move chosen here.
            e.Handled = True

        Else
            ' Any key other than Enter leaves SuppressKeyPress cleared, so KeyPress still receives
            ' it.
            e.SuppressKeyPress = False
        End If
    End Sub
    ''' <summary>
    ''' Validates each typed character. The character codes tested are ASCII: 8 backspace, 13
    ''' return, 44 comma, 34 double quote.
    ''' </summary>
    Private Sub Problem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Problem.KeyPress
        Dim char1 As String
        Dim charlist As String = ""
        Dim i As Integer
        Dim s As String
        Dim test, test1
        Dim j As Integer, ii As Integer
        Dim cell As DataGridViewCell

        ' Every key press, including rejected ones, marks the cell as modified and records its
        ' code in lastkey_pressed.
        cellhasbeenmodified = True
        lastkey_pressed = Asc(e.KeyChar)


        test = lastkey_pressed
        'check for backspace
        If (test = 8 AndAlso ABPOMQM5.cell_input_type = 0) Then
            'backspace key
            e.KeyChar = ""
            s = "Backspace is an illegal character for this cell."
            s = s & " This cell can not be changed."
            MsgBox(s, vbExclamation, ABPOMQM5.msgTitle & " Input Problem")
        End If
        cell = Problem.CurrentCell
        j = Problem.CurrentCell.RowIndex
        ii = Problem.CurrentCell.ColumnIndex
        'Exit if return key
        If test = 13 Then Exit Sub
        ' KeyChar is cleared for every key other than return before the checks below run.
        e.KeyChar = ""
        If test = 44 Then
            e.KeyChar = ""
            ABPOMQM5.beepit()
            s = "Commas are illegal characters for any cell."
            MsgBox(s, vbExclamation, ABPOMQM5.msgTitle & " Input Problem")
            Exit Sub
        End If
        If test = 34 Then
            e.KeyChar = ""
            ABPOMQM5.beepit()
            s = "Double quotation marks are illegal characters for any cell."
            MsgBox(s, vbExclamation, ABPOMQM5.msgTitle & " Input Problem")
            Exit Sub
        End If
        ' With verify off, the sub exits here, so checkchar is skipped and iStartEdit is not set.
        If ABPOMQM5.verify = True Then
            ' Types 0 and 11 get an empty list, so every character fails the InStr test. A type
            ' with no case also leaves the list empty. Type 6 skips checking altogether.
            Select Case ABPOMQM5.cell_input_type
                Case 0, 11
                    charlist = ""
                Case 1
                    charlist = "0123456789.+-"
                Case 2, 3, 9
                    charlist = "0123456789."
                Case 4
                    charlist = "0123456789+-"
                Case 5, 7, 10
                    charlist = "0123456789"
                Case 6
                    GoTo checkchar
                Case 8
                    charlist = "0123456789.%"
            End Select
            char1 = Chr(test)
            ' InStr returns 0 when the character is absent, and also when the list is empty.
            If InStr(charlist, char1) <= 0 Then   'invalid char  typed
                ' For LIN, INT, MIX and GOA, the column ColumnCount-3 takes a relation sign. Its
                ' position in "<=>" is stored in a(ii-1, ii); for example, '>' stores 3 and '<'
                ' stores 1.
                If (DrawDeclIOV5.yext = "LIN" Or DrawDeclIOV5.yext = "INT" Or DrawDeclIOV5.yext = "MIX" Or DrawDeclIOV5.yext = "GOA") And ii = Problem.ColumnCount - 3 Then
                    test1 = InStr("<=>", char1)
                    If test1 > 0 Then
                        DrawDeclIOV5.a(ii - 1, ii) = test1
                        Problem.CurrentCell.Value = char1
                        e.KeyChar = ""
                        GoTo checkchar
                    Else
                        e.KeyChar = ""
                    End If
                ElseIf DrawDeclIOV5.yext = "TRA" And UCase(char1) = "X" And j > 0 And ii > 0 And j < DrawDeclIOV5.nrows And ii < DrawDeclIOV5.ncols Then
                    GoTo checkchar    'Sometimes, x's are allowed for transportation
                ElseIf DrawDeclIOV5.yext = "ASS" And UCase(char1) = "X" And j > 0 And ii > 0 And j < DrawDeclIOV5.nrows And ii < DrawDeclIOV5.ncols Then
                    GoTo checkchar    'Sometimes, x's are allowed for assignment
                ElseIf DrawDeclIOV5.yext = "DEC" And DrawDeclIOV5.submodel = 1 And j = 1 And char1 = "=" Then    'equally likely-- laplace
                    For i = 1 To DrawDeclIOV5.ncols
                        DrawDeclIOV5.a(0, i) = 1 / (DrawDeclIOV5.ncols)
                        String.Format("####,0.######", Problem.Columns(i).ToString)
                        e.KeyChar = ""
                        j = 2
                        ii = 1
                    Next i
                    Problem.Refresh()
                    GoTo checkchar
                End If
                'All cells
                If test > 32 And test <> 39 Then   ' not a control character or space, not the apostrophe
                    Application.DoEvents()
                    ABPOMQM5.beepit()
                    s = "'" & char1 & "' is an illegal character for this cell."
                    ' Types 7 to 11 get no explanatory sentence after the rejection.
                    Select Case ABPOMQM5.cell_input_type
                        Case 0
                            s = s & " This cell can not be changed."
                            If DrawDeclIOV5.yext = "WAI" And j = 3 Then
                                s = s & " You have chosen a single server model but you are trying to change the number of servers."
                            End If
                        Case 1
                            s = s & " Any real value is permissible."
                        Case 2
                            s = s & " Any nonnegative value is permissible."
                        Case 3
                            s = s & " This is a probability so it must be between 0 and 1."
                        Case 4
                            s = s & " This must be an integer."
                        Case 5
                            s = s & " This must be a nonnegative integer."
                        Case 6
                            s = s & " Almost any character is permissible."
                    End Select
                    MsgBox(s, vbExclamation, ABPOMQM5.msgTitle & " Input Problem")
                    e.KeyChar = ""
                End If
            End If
        Else
            Exit Sub
        End If
checkchar:
        ' Of these cases, only 99 acts: a cell value above 1 triggers a warning and sets KeyChar
        ' to Chr(19).
        Select Case ABPOMQM5.cell_input_type
            Case 0, 1, 2    'real,integer
            Case 99
                If Val(Problem(ii, j).Value) > 1 Then
                    s = "This is supposed to be a number between 0 and 1. It can not be greater than 1!"
                    MsgBox(s, vbExclamation, ABPOMQM5.msgTitle & " Input Problem")
                    e.KeyChar = Chr(19)
                End If
            Case 4, 5, 6
        End Select
        ' Reached by every path that arrives at checkchar, whether the character was valid or not.
        ABPOMQM5.iStartEdit = True
    End Sub
    ''' <summary>
    ''' ProblemCheckTopRow runs first; then each row is loaded in order from 0 to RowCount-1.
    ''' </summary>
    Public Sub loadDataGrid()
        Dim jj As Integer

        ProblemCheckTopRow()
        For jj = 0 To Problem.RowCount - 1
            problemLoadRow(jj)
        Next
        Problem.Refresh()
    End Sub
    ''' <summary>
    ''' The empty Catch discards any error raised while writing back, for example when there is no
    ''' current cell.
    ''' </summary>
    Private Sub Problem_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Problem.Leave
        Dim iR, iC As Integer
        If Problem.RowCount = 0 Then Exit Sub
        Try
            iR = Problem.CurrentCell.RowIndex
            iC = Problem.CurrentCell.ColumnIndex
            ' For LIN, leaving a row below the header rebuilds that row's equation from model row
            ' iR-1 into the last column. It returns without calling problemCellUpdate.
            If iR > 0 And DrawDeclIOV5.yext = "LIN" Then 'lin pro
                ' Mono raises CellValueChanged for an equal new string too, so only a change is written.
                Dim s As String = ABPOMQM5.lp_makeEquation(iR - 1)
                If CStr(Problem(Problem.ColumnCount - 1, iR).Value) <> s Then Problem(Problem.ColumnCount - 1, iR).Value = s
                Exit Sub
            End If
            ' In every other case, the current cell's value is passed back as (row, column,
            ' value).
            problemCellUpdate(iR, iC, sender.currentcell.Value)
        Catch
        End Try
    End Sub
    Private Sub Problem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Problem.LostFocus
    End Sub
    Private Sub Problem_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Problem.MouseUp
    End Sub
    Private Sub Problem_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Problem.RowEnter
        Dim ir As Integer
        ir = e.RowIndex
        ' LAY: the row at index nrows/2 - 1 becomes read-only on entry, which is row 4 when nrows
        ' is 10. An odd nrows makes nrows/2 fractional, so no row matches.
        If DrawDeclIOV5.yext = "LAY" And 1 + ir = (DrawDeclIOV5.nrows / 2) Then
            Problem.Rows(ir).ReadOnly = True
        End If
    End Sub
    Private Sub Problem_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Problem.VisibleChanged
        ' Each time the grid is shown, every row is reloaded from the model. The reload is no edit,
        ' so the modified flag stays as it was.
        If Problem.Visible Then
            Dim modified As Boolean = dataHasBeenModified
            loadDataGrid()
            dataHasBeenModified = modified
        End If
    End Sub
    ''' <summary>
    ''' Each branch scales widths relative to their current values, so a second call compounds the
    ''' change; with LEA, column 0 doubles on each call. Products are converted to the Integer
    ''' Width. Only the first branch whose test holds runs.
    ''' </summary>
    Public Sub setColumnWidths()
        If DrawDeclIOV5.yext = "LOT" Then
            ' LOT also colors column 3 through ssColumnBackColor and then calls
            ' results.Combo1Click.
            ABPOMQM5.dataform.Problem.Columns(3).Width = ABPOMQM5.dataform.Problem.Columns(2).Width / 2
            ABPOMQM5.dataform.Problem.Columns(4).Width = ABPOMQM5.dataform.Problem.Columns(0).Width * 0.75
            ABPOMQM5.ssColumnBackColor(ABPOMQM5.dataform.Problem, 3, 0)
            results.Combo1Click()
        ElseIf DrawDeclIOV5.yext = "LEA" Then
            ABPOMQM5.dataform.Problem.Columns(0).Width = 2 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "LIN" Or DrawDeclIOV5.yext = "INT" Then
            Dim m As Integer = ABPOMQM5.dataform.Problem.ColumnCount
            ' The column halved here is ColumnCount-3, the same relation-sign column that KeyPress
            ' checks for LIN and INT.
            ABPOMQM5.dataform.Problem.Columns(m - 3).Width = 0.5 * ABPOMQM5.dataform.Problem.Columns(m - 3).Width
        ElseIf DrawDeclIOV5.yext = "PRD" Then
            ABPOMQM5.dataform.Problem.Columns(0).Width = 1.25 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "PRD" Then
            ABPOMQM5.dataform.Problem.Columns(1).Width = 1.1 * ABPOMQM5.dataform.Problem.Columns(1).Width
            ABPOMQM5.dataform.Problem.Columns(0).Width = 0.8 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "QUA" And DrawDeclIOV5.submodel = 7 Then  'queue
            ABPOMQM5.dataform.Problem.Columns(0).Width = 1.5 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "AGG" Then    'aggregate planning
            ABPOMQM5.dataform.Problem.Columns(4).Width = ABPOMQM5.dataform.Problem.Columns(4).Width * 1.1
            ' AGG: column 5 is set to a quarter of column 2 and column 6 to the width of column 0,
            ' and column 5 is colored.
            ABPOMQM5.dataform.Problem.Columns(5).Width = ABPOMQM5.dataform.Problem.Columns(2).Width / 4
            ABPOMQM5.dataform.Problem.Columns(6).Width = ABPOMQM5.dataform.Problem.Columns(0).Width
            ABPOMQM5.ssColumnBackColor(ABPOMQM5.dataform.Problem, 5, 0)
        ElseIf DrawDeclIOV5.yext = "DEC" And DrawDeclIOV5.submodel = 4 Then    'decision analysis
            ABPOMQM5.dataform.Problem.Columns(0).Width = 1.25 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "MAT" Then 'matrix games
            ABPOMQM5.dataform.Problem.Columns(0).Width = 0.75 * ABPOMQM5.dataform.Problem.Columns(0).Width
            ABPOMQM5.dataform.Problem.Columns(1).Width = 0.75 * ABPOMQM5.dataform.Problem.Columns(1).Width
        ElseIf DrawDeclIOV5.yext = "REL" And DrawDeclIOV5.submodel > 3 Then    'reliability
            ABPOMQM5.dataform.Problem.Columns(0).Width = 2 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "STA" And DrawDeclIOV5.submodel = 2 Then    'statistical quality control
            ABPOMQM5.dataform.Problem.Columns(0).Width = 1.25 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "INV" And
            (DrawDeclIOV5.submodel = 7 Or DrawDeclIOV5.submodel = 8 Or DrawDeclIOV5.submodel = 10 Or DrawDeclIOV5.submodel = 11) Then    'inventory
            ABPOMQM5.dataform.Problem.Columns(0).Width = 2 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "INV" And DrawDeclIOV5.submodel <= 5 Then    'inventory
            ABPOMQM5.dataform.Problem.Columns(0).Width = 1.3 * ABPOMQM5.dataform.Problem.Columns(0).Width
        ElseIf DrawDeclIOV5.yext = "WAI" Then    'Waiting line
            ABPOMQM5.dataform.Problem.Columns(0).Width = 2 * ABPOMQM5.dataform.Problem.Columns(0).Width
        End If
    End Sub
End Class
