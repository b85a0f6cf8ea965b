' Adjusts the Problem grid for the current model and copies values down its columns. Menu items
' and other form events are handed to routines on results or to local helpers. Edits go into the
' shared array a() or the row names yrname(), and loadDataGrid then rebuilds the grid from them.
' The grid row that maps to a given a() row depends on yext and on the offsets subrow and
' addtoprow, so any new write into a() must use the same offset the matching model uses.
Option Strict Off
Option Explicit On
Imports System.IO.StringReader
Imports Microsoft.VisualBasic.FileIO.FileSystem
Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub copyTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles copyTSM.Click

        results.CopyToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SelectAllTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllTSM.Click

        dataform.Problem.SelectAll()
    End Sub

    Sub projmgtsetcol()
        ' The grid is hidden before the check, so a call made while iStartEdit is False returns
        ' with the grid still hidden.
        Problem.Visible = False

        If iStartEdit = False Then Exit Sub

        Dim j As Object
        Dim tylab As String

        ' minmaxtog chooses between two column sets: with 1, columns 1 and 2 are hidden and
        ' columns 10 to 16 are shown, and any other value does the opposite.
        If minmaxtog = 1 Then
            For j = 1 To 2

                Problem.Columns.Item(j).Visible = False

            Next

            For j = 10 To 16
                Problem.Columns.Item(j).Visible = True

            Next
        Else


            For j = 1 To 2
                Problem.Columns.Item(j).Visible = True

            Next

            For j = 10 To 16

                Problem.Columns.Item(j).Visible = False
            Next
        End If
        ' Submodel 2 shows columns 3 to 5 and hides column 6, and submodels 1 and 3 to 6 do the
        ' reverse. Any other submodel leaves columns 3 to 9 as they were.
        Select Case submodel
            Case 1, 3, 4, 5, 6

                For j = 3 To 5
                    Problem.Columns.Item(j).Visible = False

                Next
                Problem.Columns.Item(6).Visible = True

            Case 2
                For j = 3 To 5
                    Problem.Columns.Item(j).Visible = True

                Next
                Problem.Columns.Item(6).Visible = False
        End Select
        Select Case submodel
            Case 3
                For j = 7 To 9
                    Problem.Columns.Item(j).Visible = True

                Next

            Case 1, 2, 4
                For j = 7 To 9

                    Problem.Columns.Item(j).Visible = False
                Next
            ' For submodels 5 and 6, column 7 is not changed here, so it keeps its earlier
            ' visibility.
            Case 5, 6
                For j = 8 To 9

                    Problem.Columns.Item(j).Visible = False
                Next
        End Select
        ' Select Case takes the first matching case, so submodel 4 shows column 8 and never
        ' reaches the second case. Submodel 3 is not listed, so its column 8 stays shown from the
        ' block above.
        Select Case submodel
            Case 4
                For j = 8 To 8
                    Problem.Columns.Item(j).Visible = True

                Next
            Case 1, 2, 4, 5, 6
                For j = 8 To 8
                    Problem.Columns.Item(j).Visible = False

                Next
        End Select


        Problem.Columns.Item(6).HeaderText = ycname(6)
        Problem.Columns.Item(8).HeaderText = ycname(8)


        ' Problem(1, 0) is column 1 of row 0. yrname(1) is saved before the current cell moves and
        ' is written back afterward, so it ends with the value it had before. If column 1 cannot
        ' take the current cell, column 0 is used.
        If Problem(1, 0).Visible Then
            tylab = yrname(1)

            Try
                Problem.CurrentCell = Problem(1, 0)
            Catch
                Problem.CurrentCell = Problem(0, 0)
            End Try

            yrname(1) = tylab

        End If

    End Sub
    Private Sub SolveTSM2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SolveTSM2.Click

        results.handleFiles32("id_solve", 0)
    End Sub

    Private Sub dataFormV5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' Clears the current row's highlight unless focus went to the results tree. Any exception
        ' is ignored, for example when there is no current row.
        If Problem.RowCount > 0 Then
            Try

                If results.TreeView1.Focused = False Then
                    Problem.CurrentRow.Selected = False
                End If
            Catch

            End Try
        End If


    End Sub

    Private Sub dataFormV5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        results.BackgroundImage = Nothing
    End Sub

    Private Sub ComboBox1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed
        Dim iselect As Object = ComboBox1.SelectedIndex


        comboboxChange(iselect)

    End Sub
    Sub comboboxChange(ByVal iselect)
        Dim ir As Object = Problem.CurrentCell.RowIndex
        Dim ic As Object = Problem.CurrentCell.ColumnIndex
        Dim iend As Integer
        ' The row offset into a() depends on the model. LIN and MIX write to grid row minus one,
        ' and LAY and QUA write to grid row plus one. LAY stores the zero-based index, and the others
        ' store index plus one. For example, picking the second item stores 1 for LAY and 2
        ' otherwise.
        Select Case yext
            Case "BRE"
                ' BRE always writes column 1 of the same row, whatever column was clicked.
                a(ir, 1) = ComboBox1.SelectedIndex + 1

            Case "LIN"
                a(ir - 1, ic) = ComboBox1.SelectedIndex + 1

            Case "GOA"
                a(ir, ic) = ComboBox1.SelectedIndex + 1

            Case "MIX"

                ' On the last grid row, a choice made in column 0 is copied to every column from 1
                ' to the end of row ir - 1. The grid is then rebuilt so the other cells show it.
                If ir <> Problem.RowCount - 1 Then

                    a(ir - 1, ic) = ComboBox1.SelectedIndex + 1
                Else
                    a(ir - 1, ic) = ComboBox1.SelectedIndex + 1
                    If ic > 0 Then

                        a(ir - 1, ic) = ComboBox1.SelectedIndex + 1
                    Else
                        For ic = 1 To Problem.Columns.Count - 1
                            a(ir - 1, ic) = ComboBox1.SelectedIndex + 1
                        Next
                    End If
                    loadDataGrid()
                End If
            Case "LAY"

                a(ir + 1, 0) = ComboBox1.SelectedIndex
            Case "QUA"
                a(ir + 1, ic) = ComboBox1.SelectedIndex + 1
        End Select
        Me.ComboBox1.Visible = False
        ' With no item picked, SelectedIndex is -1, so a() above receives 0 (or -1 for LAY) while
        ' the cell text is left unchanged.
        If iselect >= 0 Then Problem.CurrentCell.Value = ComboBox1.Items(iselect)
        ' DoEvents lets the form process pending messages, such as repainting the hidden combo
        ' area, before returning.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub insertRowTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles insertRowTSM.Click
        results.insertRows()
    End Sub

    Private Sub deleteRowTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deleteRowTSM.Click
        results.deleteRows()
    End Sub

    Private Sub PasteTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteTSM.Click
        paste()
    End Sub

    Private Sub copytable_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles copyTableTSM.Click


        results.copyTable()


    End Sub

    Private Sub myOMlabPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles myOMlabPasteTSM.Click

        myOMlabPaste.myomlabPaste(0)

        ' The grid is rebuilt after the paste so it shows the pasted data.
        loadDataGrid()

    End Sub

    Sub columncopy()
        Dim Temp, stemp As String
        Dim j As Object
        Dim imin As Integer = 9999
        Dim jmin As Integer = 9999
        Dim jmax As Integer = -1
        Dim imax As Integer = -1
        ' Finds the top-left cell of the selection. Only imin and jmin are used below.
        For Each cell As Object In dataform.Problem.SelectedCells
            If cell.rowindex <= imin Then imin = cell.rowindex
            If cell.columnindex <= jmin Then jmin = cell.columnindex

            If cell.rowindex >= jmax Then jmax = cell.rowindex
            If cell.columnindex >= imax Then imax = cell.columnindex
        Next

        On Error GoTo err_
        Dim aval As Single
        Dim ibeg = imin
        Dim iend = Problem.RowCount - 1 + subrow
        Dim jbeg = jmin

        ' The top-left value is copied from its row down to grid row RowCount - 1 + subrow. For
        ' example, with rows 2 to 4 of column 3 selected, 10 rows and subrow 0, a(2,3) fills
        ' a(2..9,3). Column 0 copies the row name instead. Values pass through a Single, and any
        ' error skips the grid reload.
        If jbeg > 0 Then
            aval = a(ibeg, jbeg)
            For j = ibeg To iend
                a(j, jbeg) = aval

            Next


        Else

            stemp = yrname(ibeg)
            For j = ibeg To iend

                yrname(j) = stemp

            Next

        End If

        iStartEdit = True
        loadDataGrid()
        Exit Sub
err_:
    End Sub


    Sub copyDown()
        Dim i As Integer = Problem.CurrentCell.RowIndex
        Dim j As Integer = Problem.CurrentCell.ColumnIndex
        Dim aval As Object = Problem.Item(j, i).Value
        ' The current grid value is written into rows i + 1 to Rows.Count of a(), shifted by
        ' addtoprow. For LIN and MIX, the third-from-last column copies a(i - 1, j) itself rather
        ' than the grid text, using a one-row shift. The GOA second-from-last column is left
        ' unchanged.
        For k As Integer = i + 1 To Problem.Rows.Count
            If (yext = "LIN" Or yext = "MIX") And j = Problem.ColumnCount - 3 Then
                aval = a(i - 1, j)
                a(k - 1, j) = aval
            ElseIf yext = "GOA" And j = Problem.ColumnCount - 2 Then

            Else
                a(k - addtoprow, j) = aval
            End If
        Next
        loadDataGrid()
    End Sub

    Private Sub lblTitle_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.DoubleClick
        results.changeTitle()
    End Sub

    Private Sub ChangeTitleTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeTitleTSM.Click

        results.changeTitle()
    End Sub


    Private Sub InsertColumnTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertColumnTSM.Click
        results.insertColumns()
    End Sub

    Private Sub deleteColTSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles deleteColTSM.Click

        results.deleteColumns()
    End Sub

    Private Sub dataFormV5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub dataFormV5_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Every size change, including a restore, puts the form back to maximized.
        Me.WindowState = FormWindowState.Maximized
    End Sub


#End Region
End Class
