Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form
#Region "Problem Editing"
    Private Sub ResetDataGridView()
        Problem.CancelEdit()
        Problem.Columns.Clear()
    End Sub

    Private Sub dataForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        WindowState = FormWindowState.Maximized
    End Sub
    Private Sub dataForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Problem.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
    End Sub
    'true indicates that an edit is complete and field leaving procedures should proceed
    'false means that we are prevening the focus leaving event from taking place (reentering the same cell).

    Private Sub Problem_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Problem.FontChanged
        ssFontToCells(Problem)
    End Sub
    Private Sub Problem_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Problem.CellBeginEdit
        cellhasbeenmodified = False
        iWasHere = False
    End Sub
    Private Sub Problem_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Problem.CellEndEdit
        Dim rowfromcell As Integer = sender.CurrentCell.rowIndex
        Dim colfromcell As Integer = sender.CurrentCell.ColumnIndex
        ' The raw value goes to the problem data first; only afterwards is the display replaced by
        ' its hFrmt text.
        problemCellUpdate(rowfromcell, colfromcell, sender.currentcell.Value)
        currentproblemText = sender.currentcell.value
        ' Row 0 and column 0 keep their text unformatted, and if hFrmt raises, the raw value is
        ' shown.
        If rowfromcell > 0 And colfromcell > 0 Then
            Try
                currentproblemText = hFrmt(sender.currentcell.value)
            Catch
            End Try
        End If
        ' Column 5 of LOT is left as typed.
        If yext <> "LOT" Or colfromcell <> 5 Then
2:
            Problem(colfromcell, rowfromcell).Value = currentproblemText
        End If
        cellhasbeenmodified = False
    End Sub

    Private Sub Problem_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Problem.CellEnter
        problemSetInput()
        oldEntry = sender.currentcell.value

        ' The drop-down is placed from the cell's display rectangle, shifted by the grid's own
        ' offset and one row height, then moved up 10 and right 20.
        Dim textLocationRect As Rectangle
        Dim colName As String = Problem.Columns(e.ColumnIndex).Name

        Dim line, i, col, rowHeight As Integer
        rowHeight = Problem.Rows(e.RowIndex).Height
        textLocationRect = Problem.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
        Dim iWasThere As Boolean = False
        line = Problem.CurrentCell.RowIndex
        col = Problem.CurrentCell.ColumnIndex
        textLocationRect.X += Problem.Left
        textLocationRect.Y += (Problem.Top + rowHeight)

        'code to enable/disable global copy down controls
        If Problem.ColumnCount > 1 Then
            ' In the header row copy-down is turned off only when column 1 has no header text;
            ' otherwise its state is left as it was.
            Try
                If line = 0 Then
                    If Problem.Columns(1).HeaderText = "" Then
                        results.copyDownTSB.Enabled = False
                        results.CopyDownTSM.Enabled = False
                    Else
                        'do nothing
                    End If
                ElseIf col = 0 Then
                    results.copyDownTSB.Enabled = False
                    results.CopyDownTSM.Enabled = False
                Else
                    results.copyDownTSB.Enabled = True
                    results.CopyDownTSM.Enabled = True
                End If
            Catch
            End Try
        End If
        Select Case yext
            Case "BRE"
                If (Problem.CurrentCell.ColumnIndex = 1) And (submodel < 3) Then

                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add("Fixed cost")
                    ComboBox1.Items.Add("Variable cost")
                    iWasThere = True

                    ' Stored codes are 1-based and list indexes 0-based: a code of 2 selects
                    ' "Variable cost".
                    ComboBox1.SelectedIndex = a(line, 1) - 1
                End If

            Case "LAY"

                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 1 And Problem.CurrentCell.RowIndex <= (nrows / 2 - 2) Then
                    ComboBox1.Items.Clear()

                    ComboBox1.Items.Add("<none>")
                    For i = 1 To nrows / 2 - 1
                        ComboBox1.Items.Add(ycname(i))
                    Next


                    iWasThere = True

                    ComboBox1.SelectedIndex = CInt(a(line, Problem.ColumnCount - 1))
                End If


            Case "LIN" 'first page of linear programming point and click
                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 3 And Problem.CurrentCell.RowIndex > 1 Then
                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add("<=")
                    ComboBox1.Items.Add("=")
                    ComboBox1.Items.Add(">=")


                    iWasThere = True

                    ComboBox1.SelectedIndex = a(line, col) - 1
                End If

            Case "MIX", "INT" 'first page of linear programming point and click
                ' The last grid row holds variable types, and their data sits one row up in a,
                ' hence a(line - 1, col). Column 0 has no stored type and shows "Integer".
                If Problem.CurrentCell.RowIndex = Problem.RowCount - 1 And Problem.CurrentCell.ColumnIndex < Problem.ColumnCount - 3 Then
                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add("Integer")
                    ComboBox1.Items.Add("Real")
                    ComboBox1.Items.Add("0/1")


                    iWasThere = True

                    line = Problem.CurrentCell.RowIndex
                    col = Problem.CurrentCell.ColumnIndex
                    If col > 0 Then
                        ComboBox1.SelectedIndex = a(line - 1, col) - 1
                    Else
                        ComboBox1.SelectedIndex = 0
                    End If

                End If
                ' Rows above the last hold constraints, whose sign sits three columns from the
                ' right.
                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 3 And Problem.CurrentCell.RowIndex < Problem.RowCount - 1 Then
                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add("<=")
                    ComboBox1.Items.Add("=")
                    ComboBox1.Items.Add(">=")
                    iWasThere = True
                    ComboBox1.SelectedIndex = a(line, col) - 1

                End If
8:
            Case "GOA"
                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 2 And Problem.CurrentCell.RowIndex >= 1 Then
                    ComboBox1.Items.Clear()
                    ComboBox1.Items.Add("<=")
                    ComboBox1.Items.Add("=")
                    ComboBox1.Items.Add(">=")

                    iWasThere = True
                    ComboBox1.SelectedIndex = a(line, col) - 1

                End If
            Case "QUA"
                ' In submodel 1 grid row 2 is ALPHA (codes 1, 2 for .05, .01) and row 3 BETA (codes
                ' 1, 2, 3 for .10, .05, .01); their codes sit in data rows 3 and 4.
                If submodel = 1 Then
                    If Problem.CurrentCell.RowIndex = 2 Then
                        ComboBox1.Items.Clear()
                        ComboBox1.Items.Add(".05")
                        ComboBox1.Items.Add(".01")


                        iWasThere = True

                        ComboBox1.SelectedIndex = a(line + 1, col) - 1
                    End If

                    If Problem.CurrentCell.RowIndex = 3 Then
                        ComboBox1.Items.Clear()
                        ComboBox1.Items.Add(".10")
                        ComboBox1.Items.Add(".05")
                        ComboBox1.Items.Add(".01")


                        iWasThere = True

                        ComboBox1.SelectedIndex = a(line + 1, col) - 1
                    End If

                End If

        End Select

        If iWasThere Then
            ComboBox1.Top = textLocationRect.Y - 10
            ComboBox1.Left = textLocationRect.X + 20
            ComboBox1.Visible = True
        Else
            ComboBox1.Visible = False
        End If

        If yext = "DEC" And submodel = 1 And Problem.CurrentCell.RowIndex = 1 And Problem.CurrentCell.ColumnIndex >= 1 Then 'colorpink
            results.rInstructionv5.BackColor = Color.MistyRose
        Else
            results.rInstructionv5.BackColor = Color.Salmon
        End If
    End Sub
    Private Sub Problem_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Problem.CellLeave
        Dim line, col As Integer
        line = Problem.CurrentCell.RowIndex
        col = Problem.CurrentCell.ColumnIndex
        ' In LIN data rows the last column shows the equation built from data row line - 1, so
        ' grid row n maps to data row n - 1.
        If line > 0 And yext = "LIN" Then
            ' Mono raises CellValueChanged for an equal new string too, so only a change is written.
            Dim s As String = lp_makeEquation((line - 1))
            If CStr(Problem.Item((Problem.ColumnCount - 1), line).Value) <> s Then Problem.Item((Problem.ColumnCount - 1), line).Value = s
        Else

            problemCellUpdate(line, col, sender.currentcell.Value)
        End If

    End Sub
    Private Sub Problem_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Problem.CellValueChanged
        On Error GoTo erx
        ' Changes count only while iStartEdit is set, and any error ends the handler without a
        ' message.
        If iStartEdit Then
            'they sometimes click on a header while this button is up. Since the headers are actually names and not cells, we will
            'consider them incorrect data unless and until we figure out how to fix this problem.
            Dim line As Integer = sender.CurrentCell.rowIndex
            Dim col As Integer = sender.CurrentCell.ColumnIndex
            If MRPdataEntryError = True Then
                Exit Sub 'don't update if the current cell hasn't passed the mrp test.
            End If

            problemCellUpdate(line, col, sender.currentcell.Value)
            If line > 0 And yext = "LIN" Then

                Dim s As String = lp_makeEquation(line - 1)
                ' Mono raises CellValueChanged for an equal new string too, so only a change is written.
                If CStr(Problem.Item((Problem.ColumnCount - 1), line).Value) <> s Then Problem.Item((Problem.ColumnCount - 1), line).Value = s
            End If
            currentproblemText = sender.currentcell.value
            dataHasBeenModified = True
        End If
erx:

    End Sub
    Public Sub paste()
        On Error GoTo errx
        Dim s As String = Clipboard.GetText(TextDataFormat.UnicodeText)
        'here we determine the size of the cells to be pasted into.
        Dim i, row, col, iEnd, value As Integer
        Dim cell As Object
        Dim sOne, sMsg, ss As String

        row = 9999 : col = 9999
        iEnd = -1 : value = -1
        ' The paste starts at the top-left of the selection, the smallest row and column index
        ' among the selected cells. With nothing selected row and col stay 9999, the first write
        ' raises and the errx message is shown.
        For Each cell In Problem.SelectedCells
            If cell.rowindex <= row Then row = cell.rowindex
            If cell.columnindex <= col Then col = cell.columnindex
            If cell.rowindex >= iEnd Then iEnd = cell.rowindex
            If cell.columnindex >= value Then value = cell.columnindex
        Next
        Dim row0 As Integer = row
        Dim i1 As Integer = 99999

        Dim col0 As Integer = col
        Dim col1 As Integer = col0
        Dim a_ = ""
        While True
            sOne = leftx(s, 1) 'check for the end of line character, chr 13
            Select Case sOne

                ' Carriage returns are dropped so a CR LF line end acts as a single line feed.
                Case Chr(13)

                ' Dollar signs and commas are discarded, so "$1,200" arrives as 1200.
                Case "$"
                    'do nothing

                Case Chr(10)

                    ' A line feed writes the last field of the row and resumes at the starting
                    ' column of the next row. A line past the last row ends the paste with a
                    ' message.
                    If row0 >= Problem.RowCount Then
                        MsgBox("It seems that you are trying to paste beyond the last row of the table.")
                        cellhasbeenmodified = False
                        Exit Sub
                    End If


                    'write a_ and wrap to the beginning of the next line
                    Problem.Item(col1, row0).Value = a_
                    iStartEdit = True
                    cellhasbeenmodified = True

                    ' Each written cell is passed to problemCellUpdate here, because the
                    ' value-changed handler reads CurrentCell, not the cell just written.
                    problemCellUpdate(row0, col1, a_) 'update the dataDecl array to remember the changes in the display column

                    a_ = "" ' empty the cell for the next iteration

                    col1 = col0 'reset cell position to column one position.

                    row0 = row0 + 1 'advance a row position

                    If row0 > Problem.RowCount Then
                        cellhasbeenmodified = False
                        Exit Sub
                    End If
                ' A tab writes the pending field and moves right to the next visible column, so
                ' hidden columns are skipped rather than filled.
                Case Chr(9)
                    iStartEdit = True

                    If row0 >= Problem.RowCount Then
                        MsgBox("It seems that you are trying to paste beyond the last row of the table. The paste has been stopped")
                        cellhasbeenmodified = False
                        Exit Sub
                    End If
                    If col1 >= Problem.ColumnCount Then
                        MsgBox("It seems that you are trying to paste beyond the last column of the table. The paste has been stopped.")
                        cellhasbeenmodified = False
                        Exit Sub
                    End If
                    Problem.Item(col1, row0).Value = a_
                    cellhasbeenmodified = True

                    ' A tab write that lands on the start column of a row already written by a tab
                    ' ends the paste after that cell.
                    If col1 = col0 And row0 = i1 Then
                        cellhasbeenmodified = False
                        Exit Sub
                    End If
                    problemCellUpdate(row0, col1, a_) 'update the dataDecl array to remember the changes in the display column
                    i1 = row0
                    a_ = ""

                    ' Example: col0 = 1, four columns, column 2 hidden. After column 1 the loop
                    ' skips 2 and stops at 3; from 3 it reaches 4 = ColumnCount and the paste
                    ' stops with a message.
                    Do
                        col1 = col1 + 1
                        If col1 >= Problem.ColumnCount Then

                            If col1 >= Problem.ColumnCount Then
                                MsgBox("It seems that you are trying to paste beyond the last column of the table. The paste has been stopped.")
                                cellhasbeenmodified = False
                                Exit Sub
                            End If
                        End If

                    Loop While Not (Problem.Columns(col1).Visible)
                ' A comma used as a decimal mark is dropped too, so "2,5" becomes 25.
                Case ","

                    'attempt to handle European use of the comma instead of the decimal
                Case Else


                    a_ = a_ & sOne
            End Select

            'here we back out a character at a time exit if we have only one character left. 

            i = Len(s)
            ' The last character is handled before this check, so the loop ends only after it has
            ' been processed.
            If i <= 1 Then
                Exit While
            Else
                s = rightx(s, i - 1)
            End If
        End While

        iStartEdit = True
        cellhasbeenmodified = True
        ' A cell still in edit mode with text is shown the top-left selected cell's value again.
        If Problem.EditingControl Is Nothing Then

        ElseIf Problem.EditingControl.Text = "" Then

        Else
            ss = Problem.Item(col, row).Value
            Problem.EditingControl.Text = ss
        End If
        ' Text after the final tab or line feed has no delimiter, so it goes only to the problem
        ' data before loadDataGrid runs. When the clipboard ends with a line feed, a_ is empty and
        ' loadDataGrid is skipped.
        If a_ = "" Then
            cellhasbeenmodified = False
            Exit Sub
        Else
            problemCellUpdate(row0, col1, a_) 'update the dataDecl array to remember the changes in the display column
        End If
        loadDataGrid()
        cellhasbeenmodified = False
        Exit Sub
errx:
        sMsg = "The paste failed. Be sure to click on the grid before you try to copy."
        If booknumber = 2 Then
            sMsg = sMsg & vbCrLf & "If you copied from MyLab then be sure to use the paste from MyLab tool rather than the paste tool."
        End If
        MsgBox(sMsg, , msgTitle)
        cellhasbeenmodified = False
        Exit Sub
    End Sub

    Private Sub Problem_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Problem.CurrentCellChanged
        Try
            ' Moving to another cell writes the new current cell's value into the problem data;
            ' errors are ignored.
            If iStartEdit Then


                Dim line As Integer = sender.CurrentCell.rowIndex
                Dim col As Integer = sender.CurrentCell.ColumnIndex

                problemCellUpdate(line, col, sender.currentcell.Value)
            End If

        Catch
        End Try
    End Sub

    Private Sub Problem_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Problem.DataError
        e.ThrowException = False ' allow the firing of this event to take the place of the standard windows error message.
    End Sub

    Private Sub Problem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Problem.DoubleClick
        Problem.SelectAll()
    End Sub

#End Region
    ''' <summary>
    ''' Cells with a drop-down get no key handlers or context menu, so typing there is not watched;
    ''' the LIN, MIX and INT sign columns still get PreviewKeyDown and KeyPress. The handlers of the
    ''' previous edit are taken off first, since the grid reuses its editing text box. DirectCast
    ''' needs a TextBox editing control and raises for any other cell type.
    ''' </summary>
    Private Sub dgv_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Problem.EditingControlShowing
        'add event handlers so that keydown events in the textbox can be watched

        Dim okToEdit As Boolean = True
        Dim editBox As TextBox = TryCast(e.Control, TextBox)
        If editBox IsNot Nothing Then
            RemoveHandler editBox.PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
            RemoveHandler editBox.KeyPress, AddressOf TextBox_keyPress
            RemoveHandler editBox.KeyUp, AddressOf textbox_keyup
        End If
        Select Case yext
            Case "BRE"
                If Problem.CurrentCell.ColumnIndex = 1 Then
                    okToEdit = False
                End If
            Case "LAY"
                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 1 Then
                    okToEdit = False
                End If
            Case "LIN" 'first page of linear programming point and click
                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 3 Then
                    okToEdit = False
                    AddHandler DirectCast(e.Control, TextBox).PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                    AddHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
                End If
            Case "MIX", "INT" 'first page of linear programming point and click
                If Problem.CurrentCell.RowIndex = Problem.RowCount - 1 And Problem.CurrentCell.ColumnIndex < Problem.ColumnCount - 3 Then
                    okToEdit = False
                End If
                If Problem.CurrentCell.ColumnIndex = Problem.ColumnCount - 3 And Problem.CurrentCell.RowIndex < Problem.RowCount - 1 Then
                    okToEdit = False
                    AddHandler DirectCast(e.Control, TextBox).PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                    AddHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
                End If
        End Select
        If okToEdit Then
            AddHandler DirectCast(e.Control, TextBox).PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
            AddHandler DirectCast(e.Control, TextBox).KeyPress, AddressOf TextBox_keyPress
            AddHandler DirectCast(e.Control, TextBox).KeyUp, AddressOf textbox_keyup
            e.Control.ContextMenuStrip = ContextMenuStrip1
        End If
    End Sub

End Class
