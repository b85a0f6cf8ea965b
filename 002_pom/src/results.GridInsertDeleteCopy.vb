' Inserts and deletes rows and columns of the dataform.Problem grid, and copies grid contents or a
' graph image to the clipboard. Each structural edit first finds the selected rows or columns,
' then shifts the shared arrays a, yrname, ycname and f around them while updating nrows, ncols
' and nload. It works from the highest index down, so a shift never moves a position still waiting
' to be handled. The grid is then recreated with ssCreate at its new size, column settings are
' reapplied where the method saved them, iStartEdit is set and dataform.loadDataGrid is called.
' The yext code decides how many array columns travel with a row, whether the seven-column f array
' moves too, and whether the recreated grid has one column fewer.
Partial Public Class results
    Inherits Form

    Public Sub insertRows()
        Dim R, C, baseR, addR, addC, extraC, nsp As Integer
        Dim j1, incR, nrowsold, i, iend, addonr, offsetr, k As Integer
        Dim ms As DataGridView
        Dim extraRows As Integer
        ms = dataform.Problem
        extraRows = 0

        ' nrowsold is the row count before insertion and later sizes the recreated grid.
        nrowsold = ms.RowCount
        C = ms.ColumnCount
        baseR = nrowsold
        R = nrowsold - 1

        ' Both arrays are indexed by grid row minus addtoprow, and a row counts as selected when
        ' any one of its cells is.
        Dim rSelected(99) As Boolean
        Dim nsel(99) As UInteger
        For i = 0 To ms.Rows.Count - 1
            For j1 = 0 To ms.Columns.Count - 1
                If ms.Item(j1, i).Selected Then
                    rSelected(i - addtoprow) = True
                    Exit For
                End If
            Next j1
        Next i
        ' Collapses each run of consecutive selected rows into a count at the run's first row and
        ' clears the rest of the run; assigning addR = addC jumps past the run. Example: rows 2, 3
        ' and 6 selected give nsel(2)=2 and nsel(6)=1.
        For addR = 0 To ms.Rows.Count - 1
            If rSelected(addR) Then
                nsel(addR) = 1
                For addC = addR + 1 To ms.Rows.Count - 1
                    If rSelected(addC) Then
                        nsel(addR) = nsel(addR) + 1
                        rSelected(addC) = False
                    Else
                        addR = addC
                        Exit For
                    End If
                Next addC
            End If
        Next addR

        ' With fixed column headings, array row indices sit one above the matching run position.
        If fixedcolheadings > 0 Then
            offsetr = 1
        Else
            offsetr = 0
        End If


        R = ms.Rows.Count
        ' Runs are handled bottom to top so moving lower rows never changes the array position of
        ' a run still to come; extraRows widens the copy range to include rows already pushed
        ' down.
        For i = ms.Rows.Count - 1 To 0 Step -1
            If nsel(i) > 0 Then
                addonr = nsel(i)
                ' Example: i=2, addonr=2, offsetr=0, addtoprow=0 gives iend=4, so rows from index
                ' 4 onward shift down two places.
                iend = i + addonr + offsetr - addtoprow
                ' Copy from the highest index down, so each source entry is read before the shift
                ' overwrites it. The last row moves down by addonr, past the rows added below.
                For incR = R - 1 + extraRows + addonr To iend + 1 - offsetr Step -1
                    yrname(incR + offsetr) = yrname(incR + offsetr - addonr)
                    nsp = C - 1 'last column
                    ' nsp is how many a columns travel with a row: all but the last grid column, 4
                    ' for AGG, 2 for LOT.
                    If yext = "AGG" Then nsp = 4
                    If yext = "LOT" Then nsp = 2
                    For j1 = 1 To nsp
                        a(incR + offsetr, j1) = a(incR + offsetr - addonr, j1)
                    Next j1
                    If yext = "BAL" Or yext = "PRO" Then
                        For k = 1 To 7
                            f(incR + offsetr, k) = f(incR + offsetr - addonr, k)
                        Next k
                    End If
                Next incR
                ' extraRows totals all inserted rows and feeds both the copy range of later runs
                ' and the new grid size.
                nrows = nrows + addonr
                extraRows += addonr
                nsp = C - 1 'last column
                If yext = "AGG" Then nsp = 4
                If yext = "LOT" Then nsp = 2
                ' The blank block follows the run: for i=2, addonr=2, offsetr=0 it fills array
                ' rows 4 and 5. Values are zero except BRE's first column (2) and LIN/INT's column
                ' ColumnCount-3 (1), and f is set to dashes for BAL/PRO.
                For iend = i + addonr + offsetr To i + 2 * addonr - 1 + offsetr
                    For addC = 1 To nsp
                        a(iend, addC) = 0.0
                        If yext = "BRE" And addC = 1 Then a(iend, addC) = 2.0
                        If (yext = "LIN" Or yext = "INT") And addC = ms.ColumnCount - 3 Then a(iend, addC) = 1.0
                    Next addC
                    If yext = "BAL" Or yext = "PRO" Then
                        For k = 1 To 7
                            f(iend, k) = "-"
                        Next k
                    End If
                    ' Str gives a positive number a leading space, so the name reads "Newrow 4".
                    yrname(iend) = "Newrow" & Str(iend)
                Next iend
            End If
        Next i

        ' Headers, visibility and widths are saved here and reapplied after ssCreate.
        For j1 = 0 To ms.ColumnCount - 1
            colHeader(j1) = ms.Columns(j1).HeaderText
            colVisible(j1) = ms.Columns(j1).Visible
            colWidth(j1) = ms.Columns(j1).Width
        Next j1

        extraC = C
        ' LIN, and FOR with submodel 1, get a grid with one column fewer.
        If yext = "LIN" Or (yext = "FOR" And submodel = 1) Then extraC = extraC - 1

        If yext <> "AGG" Then
            ssCreate(ms, nrowsold + extraRows - 1, extraC)
        Else
            ' AGG is sized from nrows but never below nine rows (last index 8).
            If nrows < 9 Then
                ssCreate(ms, 8, C)
            Else
                ssCreate(ms, nrows - 1, C)
            End If
        End If

        ssSetGridSizes(ms, 1, 1, 0)
        For j1 = 0 To ms.ColumnCount - 1
            ms.Columns(j1).HeaderText = colHeader(j1)
            ms.Columns(j1).Visible = colVisible(j1)
            ms.Columns(j1).Width = colWidth(j1)
        Next j1

        dataform.setColumnWidths()
        iStartEdit = True
        If yext = "FOR" And submodel = 1 And method = 2 Then
            ssColumnBackColor(dataform.Problem, 2, 0)
        End If
        dataform.loadDataGrid()
        ' After its loop iend is one past the topmost run's last value, so this selects grid row
        ' i+2*addonr-1, e.g. row 5 for i=2, addonr=2.
        If extraRows > 0 Then dataform.Problem.CurrentCell = dataform.Problem.Item(0, iend - offsetr - 1)

    End Sub

    ''' <summary>
    ''' Serves both the menu item and the toolbar button.
    ''' </summary>
    Public Sub InsertRowsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InsertRowsTSM.Click, insertRowTSB.Click
        insertRows()
    End Sub
    Public Sub insertColumns()
        Dim R, C, baseC, newC, addR, addC, extraR, offset As Integer
        Dim ncopy, nrowsold As Integer
        Dim jend, jincC, jstart, j1, i, j As Integer
        Dim ms As DataGridView
        Dim extraCols As Integer


        ms = dataform.Problem
        extraCols = 0

        nrowsold = ms.RowCount
        C = ms.ColumnCount
        R = C
        baseC = 0
        newC = C - 1 'last existing column


        ' A column counts as selected when any cell in any row is; runs are then counted at their
        ' first column exactly as insertRows does for rows.
        Dim cSelected(99) As Boolean
        Dim nsel(99) As UInteger
        For i = 0 To ms.Rows.Count - 1
            For j1 = 0 To ms.Columns.Count - 1
                If ms(j1, i).Selected Then
                    cSelected(j1) = True
                End If
            Next j1
        Next i
        For addC = 0 To ms.Columns.Count - 1
            If cSelected(addC) Then
                nsel(addC) = 1
                For addR = addC + 1 To ms.Columns.Count - 1
                    If cSelected(addR) Then
                        nsel(addC) = nsel(addC) + 1
                        cSelected(addR) = False
                    Else
                        addC = addR
                        Exit For
                    End If
                Next addR
            End If
        Next addC

        If fixedcolheadings > 0 Then
            offset = 1
        Else
            offset = 0
        End If

        newC = ms.Columns.Count - 1
        ' Rightmost runs go first. newC tracks the last used column index and grows by
        ' ncopy+offset per run, and columns above jstart shift right by ncopy.
        For i = ms.Columns.Count - 1 To 0 Step -1
            If nsel(i) > 0 Then
                ncopy = nsel(i)
                jend = i + 2 * ncopy - 1
                jstart = i + ncopy + offset
                newC = newC + ncopy + offset
                For jincC = newC To jstart + 1 Step -1
                    ycname(jincC + offset) = ycname(jincC + offset - ncopy)
                    extraR = ms.RowCount
                    ' Every grid row is moved, using array rows 1 to RowCount.
                    For addR = 1 To extraR
                        a(addR, jincC + offset) = a(addR, jincC + offset - ncopy)
                    Next addR
                Next jincC
                ' baseC sums the widths of all runs and is added to C when the grid is recreated.
                ncols = ncols + ncopy
                nload = nload + ncopy
                baseC = baseC + ncopy

                ' Example: i=1, ncopy=2, offset=0 zeroes columns 3 and 4 for rows 1 to nrowsold
                ' and names them "Newcol 3" and "Newcol 4".
                For addC = i + ncopy + offset To i + 2 * ncopy - 1 + offset
                    For addR = 1 To nrowsold
                        a(addR, addC) = 0.0
                    Next addR
                    ycname(addC) = "Newcol" & Str(addC)
                Next addC
            End If
        Next i

        ssCreate(ms, nrowsold - 1, baseC + C)

        If yext = "LIN" Then ms.ColumnCount = ms.ColumnCount - 1 'remove constant term column

        ssSetGridSizes(ms, 1, 1, 0)
        ' Only REL and MAT take their headers from ycname here.
        If yext = "REL" Or yext = "MAT" Then
            For j1 = 0 To ms.ColumnCount - 1
                ms.Columns(j1).HeaderText = ycname(j1)
            Next j1
        End If
        dataform.setColumnWidths()
        iStartEdit = True
        dataform.loadDataGrid()
    End Sub

    Public Sub deleteRows()
        Dim R, C, offsetc, offsetr As Integer
        Dim baserowdel As Integer
        Dim incR, incC, i, iend, k As Integer
        Dim ms As DataGridView
        ms = dataform.Problem

        R = ms.RowCount
        C = ms.ColumnCount
        baserowdel = 0
        iend = R - 1
        If fixedcolheadings > 0 Then
            offsetr = 1
        Else
            offsetr = 0
        End If
        ' Rows are visited bottom to top so removing one never moves a row still to be checked;
        ' Exit For handles each selected row once.
        For i = ms.Rows.Count - 1 To 0 Step -1
            For incC = 0 To C - 1
                If ms.Item(incC, i).Selected Then
                    nrows = nrows - 1
                    iend = nrows - 1
                    ' Shifts array rows from i-addtoprow up by one through the reduced nrows,
                    ' overwriting the deleted entry. It moves C-1 a columns (5 for AGG, 2 for LOT)
                    ' plus the seven f columns for BAL/PRO.
                    For incR = i - addtoprow To nrows
                        yrname(incR + offsetr) = yrname(incR + offsetr + 1)
                        ' iend is reused here as the column count for the a copy.
                        iend = C - 1
                        If yext = "AGG" Then iend = 5
                        If yext = "LOT" Then iend = 2
                        For offsetc = 1 To iend
                            a(incR + offsetr, offsetc) = a(incR + 1 + offsetr, offsetc)
                        Next offsetc
                        If yext = "BAL" Or yext = "PRO" Then
                            For k = 1 To 7
                                f(incR + offsetr, k) = f(incR + 1 + offsetr, k)
                            Next k
                        End If
                    Next incR
                    ' baserowdel counts the deleted rows; the new grid has R-baserowdel rows.
                    baserowdel = baserowdel + 1
                    Exit For
                End If
            Next incC
        Next i

        For incC = 0 To ms.ColumnCount - 1
            colHeader(incC) = ms.Columns.Item([incC]).HeaderText
            colVisible(incC) = ms.Columns.Item([incC]).Visible
            colWidth(incC) = ms.Columns.Item([incC]).Width
        Next incC
        ' LIN, MIX, INT and FOR submodel 1 recreate the grid with one column fewer than it had.
        If yext <> "LIN" And yext <> "MIX" And yext <> "INT" And Not (yext = "FOR" And submodel = 1) Then
            ssCreate(ms, R - baserowdel - 1, C)
        Else
            ssCreate(ms, R - baserowdel - 1, C - 1)
        End If
        ssSetGridSizes(ms, 1, 1, 0)

        ' Settings are reapplied over the new ColumnCount, so with one column fewer the last saved
        ' entry is not used.
        For incC = 0 To ms.ColumnCount - 1
            ms.Columns.Item([incC]).HeaderText = colHeader(incC)
            ms.Columns.Item([incC]).Visible = colVisible(incC)
            ms.Columns.Item([incC]).Width = colWidth(incC)
        Next incC


        iStartEdit = True
        dataform.loadDataGrid()
    End Sub

    Private Sub DeleteRowsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteRowsTSM.Click
        deleteRows()
    End Sub

    Private Sub InsertColumnsToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles InsertColumnsTSM.Click
        insertColumns()
        Exit Sub
    End Sub

    Private Sub DeleteColumnsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteColumnsTSM.Click
        deleteColumns()
    End Sub
    Public Sub deleteColumns()
        Dim baseR, baseC, jend, jstart, j1, offset, j2, j, jincC As Integer
        Dim r, c, stopj, nrowsold As Integer
        Dim colnamex() As Object
        Dim restore As Boolean
        Dim i As Integer
        Dim ms As DataGridView

        ms = dataform.Problem

        nrowsold = ms.RowCount
        baseC = ms.ColumnCount
        c = baseC
        stopj = 0
        Dim iend As Integer
        iend = baseC - 1 'last  column
        ' colnamex holds the headers and shifts with each deletion so WOR can get them back
        ' afterwards.
        ReDim colnamex(baseC)
        For j = 0 To baseC - 1
            colnamex(j) = ms.Columns(j).HeaderText
        Next j

' The L50 loop takes column c from the last one down to 0, one column per pass, through the jumps
' that follow.
L50:
        c = c - 1
        ' Once every column is checked, the grid is recreated with baseC-stopj columns (one fewer
        ' for LIN/INT). For WOR the headers are rewritten from colnamex after loadDataGrid.
        If c < 0 Then
            r = baseC - stopj
            If yext = "LIN" Or yext = "INT" Then r = r - 1
            ssCreate(ms, nrowsold - 1, r)
            iStartEdit = True
            dataform.loadDataGrid()
            If yext = "WOR" Then
                For j1 = 0 To ms.Columns.Count - 1
                    ms.Columns(j1).HeaderText = colnamex(j1)
                Next j1
                Exit Sub
            End If
            Exit Sub
        End If

        ' A column is deleted when any of its cells is selected: columns c+1 to ncols move left
        ' one place in ycname, colnamex and a. Example: deleting 1 and 3 of five columns moves 4
        ' to 3 first, then 2 and 3 to 1 and 2.
        For jstart = 0 To nrowsold - 1
            If ms(c, jstart).Selected Then
                j2 = c
                jend = ncols
                For jincC = j2 + 1 To jend
                    ycname(jincC - 1) = ycname(jincC)
                    colnamex(jincC - 1) = colnamex(jincC)
                    For j = 0 To nrowsold - 1
                        a(j, jincC - 1) = a(j, jincC)
                    Next j
                Next jincC
                ncols = ncols - 1
                nload = nload - 1

                ' stopj counts deleted columns for sizing the new grid.
                stopj = stopj + 1
                GoTo L50
            End If
        Next jstart
        GoTo L50

    End Sub
    Public Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyTSM.Click, copyTSB.Click
        Dim ms As DataGridView
        ' When the graphout window is active (name compared case-insensitively), its image is
        ' copied and the grid is skipped.
        If ActiveMdiChild IsNot Nothing AndAlso LCase(ActiveMdiChild.Name) = "graphout" Then
            Dim bitMap As Bitmap = graphout.GetFormImage()
            Clipboard.SetDataObject(bitMap)
            Exit Sub
        End If

        getActiveGrid(ms)
        If ms Is Nothing Then Exit Sub

        ' With one selected cell the current cell is forced selected; any exception is discarded,
        ' so a failed copy shows nothing.
        If ms.SelectedCells.Count = 1 Then
            Try
                ms.CurrentCell.Selected = True 'to get selected cells the current cell must be selected
                Clipboard.SetDataObject(ms.GetClipboardContent)
            Catch ex As Exception
            End Try
        Else
            ' This branch is reached only with no selected cells.
            If ms.SelectedCells.Count <= 1 Then
                MsgBox("You have not selected any cells", , msgTitle)
            Else
                Clipboard.SetDataObject(ms.GetClipboardContent)
            End If
        End If

    End Sub

    Public Sub copyTable()
        Dim i, j, l As Integer
        Dim s1, s As String
        Dim ms As DataGridView
        Dim lskip As Boolean
        Dim colascii As Integer
        Dim header As String
        Dim temp, leftt, rightt As String
        s = ""
        getActiveGrid(ms)
        ' Builds a tab-separated header line from visible columns only.
        For i = 0 To ms.ColumnCount - 1
            If ms.Columns(i).Visible Then
                header = ms.Columns(i).HeaderText
                ' Each vbCr is replaced by a space by joining the leftx and rightx pieces around
                ' it.
                While InStr(header, vbCr) > 0
                    colascii = InStr(header, vbCr)
                    leftt = ""
                    If colascii > 1 Then leftt = leftx(header, colascii - 1)

                    rightt = ""
                    If colascii < Len(header) Then rightt = rightx(header, Len(header) - colascii)
                    header = leftt & " " & rightt
                End While

                ' lskip records whether any visible header is non-blank; if none is, the header
                ' line is dropped.
                If Trim(header) <> "" Then lskip = True
                s = s & header & vbTab
            End If
        Next i
        ' Removes the trailing tab before the line break.
        colascii = Len(s)
        s = leftx(s, colascii - 1)
        s = s & vbCrLf
        If Not lskip Then s = ""

        'data
        For j = 0 To ms.RowCount - 1
            For l = 0 To ms.ColumnCount - 1
                If ms.Columns(l).Visible Then
                    ' Cell values are joined as text; a cell whose value is Nothing gives an empty
                    ' field.
                    s1 = ms(l, j).Value
                    s = s & s1 & vbTab
                End If
            Next
            colascii = Len(s)
            s = leftx(s, colascii - 1)
            s = s & vbCrLf
        Next j


        ' The clipboard is cleared before the whole table goes on as plain text.
        Clipboard.Clear()
        Clipboard.SetText(s)

        Exit Sub

    End Sub
End Class
