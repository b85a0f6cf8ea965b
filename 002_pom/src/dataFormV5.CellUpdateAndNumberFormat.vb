' Formats numbers for display and writes edits from the Problem grid back into the shared
' DrawDeclIOV5 arrays. hFrmt builds a Format pattern from the global decimal, comma, leading-zero
' and fixed settings and applies it to one value. problemCellUpdate maps a grid row to a data row
' through ABPOMQM5.subrow and addtoprow, then stores names in ycname or yrname, numbers in a
' through hVal, or raw text in f, with extra rules picked by the model code in yext.
' ProblemCheckTopRow shows ycname as column headers while the grid is scrolled down and clears
' them when the grid returns to its top row. Edits are stored only while the iStartEdit and
' cellhasbeenmodified flags are True.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns xx as text, not the pattern: whole-looking values get no decimals, others get one
    ''' required digit plus up to maxDecimal-1 optional ones, or maxDecimal fixed digits.
    ''' </summary>
    Public Function hFrmt(ByVal xx As Single) As String
        ' Any runtime error skips to the next statement, so a failing step leaves hFrmt as it was
        ' and the function still returns.
        On Error Resume Next
        Dim decs As Integer
        decs = DrawDeclIOV5.maxDecimal
        Dim tFormat As Object = ABPOMQM5.abs(xx)
        ' In fixed mode the value 1.1 forces the decimal branch, so every number is shown with
        ' exactly maxDecimal digits.
        If DrawDeclIOV5.fixed = True Then
            tFormat = 1.1
        End If

        If tFormat = Fix(tFormat) Then 'integer
            If DrawDeclIOV5.comma = True Then
                hFrmt = "####,0"
            Else
                hFrmt = "####0"
            End If
        ElseIf tFormat < Fix(tFormat) And tFormat + 1 - Fix(tFormat) < 1 / (10 ^ (decs + 1)) Then ' all zeros
            If DrawDeclIOV5.comma = True Then
                hFrmt = "####,0"
            Else
                hFrmt = "####0"
            End If
        ElseIf ABPOMQM5.abs(CSng(tFormat - Fix(tFormat))) < 1 / (10 ^ (decs + 1)) Then ' all zeros
            If DrawDeclIOV5.comma = True Then
                hFrmt = "####,0"
            Else
                hFrmt = "####0"
            End If
        Else
            ' Values below 1 use the leading-zero setting, giving "0.5" or ".5"; the comma setting
            ' does not apply to them.
            If ABPOMQM5.abs(xx) < 1 Then
                If DrawDeclIOV5.leading0 = True Then
                    hFrmt = "0.0"
                Else
                    hFrmt = ".0"
                End If
            Else
                If DrawDeclIOV5.comma = True Then
                    hFrmt = "####,0.0"
                Else
                    hFrmt = "####0.0"
                End If
            End If

            ' With decs 3 and fixed off the pattern becomes "####0.0##", so 2.5 shows as "2.5" and
            ' 2.1234 as "2.123".
            If DrawDeclIOV5.fixed = False Then
                If decs > 1 Then
                    hFrmt = hFrmt + StrDup(decs - 1, "#")
                End If
            Else
                ' With decs 2 and fixed on the pattern is "####0.00", so 3 shows as "3.00".
                hFrmt = hFrmt + StrDup(decs - 1, "0")
            End If
        End If
        ' The same variable first holds the pattern and then the formatted result; Trim removes
        ' any padding spaces.
        hFrmt = Format(xx, hFrmt)
        hFrmt = Trim(hFrmt)
    End Function

    Public Sub ProblemCheckTopRow()
        ' Static, so it keeps the top row index seen on the last call and headers change only when
        ' the grid leaves or returns to row 0.
        Static ad As Long
        If ABPOMQM5.fixedcolheadings > 0 Then Exit Sub
        Dim i As Long
        Dim myTop As Long = Problem.FirstDisplayedScrollingRowIndex

        ' Headers are written only on a change: when scrolling from the top down they are filled
        ' from ycname, and when returning to the top they are cleared. Scrolling between lower
        ' rows changes nothing.
        If ad = 0 And myTop = 0 Then Exit Sub
        If ad = 0 And myTop > 0 Then
            For Each c As DataGridViewColumn In Problem.Columns
                c.HeaderText = DrawDeclIOV5.ycname(i)
                i = i + 1
            Next
        ElseIf myTop = 0 Then
            For Each c As DataGridViewColumn In Problem.Columns
                c.HeaderText = ""
            Next
        End If

        ad = myTop
    End Sub

    ''' <summary>
    ''' Row is ByRef and the LOT and AGGx branches overwrite it with the data row, so the caller's
    ''' variable changes.
    ''' </summary>
    Public Sub problemCellUpdate(ByRef Row As Integer, ByRef column As Integer, ByVal inText As String)
        Dim pos As Object
        Dim j As Object
        MRPdataEntryError = False
        ' MRPdataEntryError is cleared before any exit, so only the MAT check further down can
        ' leave it True.
        If Row < 0 Or column < 0 Then Exit Sub
        If ABPOMQM5.cellIsDropDown = True Then
            Exit Sub
        End If
        ' These cells are read-only for the given model: the last column for LIN, MIX, GOA and
        ' INT, column 1 for BRE submodel 1, and the extra row below the data for MIX.
        If (DrawDeclIOV5.yext = "LIN" Or DrawDeclIOV5.yext = "MIX" Or DrawDeclIOV5.yext = "GOA" Or DrawDeclIOV5.yext = "INT") And column = DrawDeclIOV5.ncols - 1 Then
            Exit Sub
        ElseIf DrawDeclIOV5.yext = "BRE" And DrawDeclIOV5.submodel = 1 And column = 1 Then
            Exit Sub
        ElseIf DrawDeclIOV5.yext = "MIX" And Row = DrawDeclIOV5.nrows + 1 Then
            Exit Sub
        End If

        Dim inTextr As String
        inTextr = inText
        If ABPOMQM5.iStartEdit = False Then Exit Sub
        Dim Rowx As Integer
        If cellhasbeenmodified = False Then Exit Sub
        ' subrow shifts a grid row to a data row; data row 0 holds the column names.
        Rowx = Row + ABPOMQM5.subrow
        If Rowx = 0 Then
            If DrawDeclIOV5.yext = "LAY" Then
                DrawDeclIOV5.yrname(column) = inTextr
                Problem.Refresh()
            Else
                DrawDeclIOV5.ycname(column) = inTextr
            End If
        ElseIf Rowx = DrawDeclIOV5.ncols + 1 And DrawDeclIOV5.yext = "LAY" Then
            DrawDeclIOV5.ycname(Problem.CurrentCell.ColumnIndex) = inTextr
            Problem.Refresh()
        Else
            Select Case column
                Case 0
                    ' For LAY, column 0 at data rows past ncols+1 renames columns: with ncols 3,
                    ' data row 5 sets ycname(1).
                    If DrawDeclIOV5.yext = "LAY" And Rowx > DrawDeclIOV5.ncols + 2 - 1 Then
                        DrawDeclIOV5.ycname(Rowx - DrawDeclIOV5.ncols - 1) = inTextr
                    Else
                        DrawDeclIOV5.yrname(Rowx - ABPOMQM5.addtoprow) = inTextr
                        ' For MAR the row name is also shown as the header of grid column Rowx+1;
                        ' DoEvents lets the grid repaint at once.
                        If DrawDeclIOV5.yext = "MAR" Then
                            Problem.Columns(Rowx + 1).HeaderText = inTextr
                            System.Windows.Forms.Application.DoEvents()
                        ElseIf DrawDeclIOV5.yext = "LAY" And Rowx < DrawDeclIOV5.nrows / 2 Then
                            Problem.Columns(Rowx - ABPOMQM5.addtoprow).HeaderText = inTextr
                        End If
                    End If

                Case Is > 0
                    ' Anything from the first "%" onward is dropped, so "15%" is stored as 15.
                    pos = InStr(inTextr, "%")
                    If pos > 0 Then inTextr = DrawDeclIOV5.leftx(inTextr, pos - 1)
                    DrawDeclIOV5.a(Rowx - ABPOMQM5.addtoprow, column) = hVal(inTextr)
                    ' For MAT with minmaxtog 1, a column-1 value at least 2 above the row before
                    ' flags an entry error.
                    If (DrawDeclIOV5.yext = "MAT") And DrawDeclIOV5.minmaxtog = 1 Then
                        If column = 1 And DrawDeclIOV5.a(Rowx - ABPOMQM5.addtoprow, column) >= DrawDeclIOV5.a(Rowx - ABPOMQM5.addtoprow - 1, column) + 2 Then MRPdataEntryError = True
                    End If
                    If DrawDeclIOV5.yext = "FOR" And DrawDeclIOV5.submodel = 1 Then
                        ' For FOR submodel 1: method 2 copies column 4 into column 0; methods 3
                        ' and 4 keep a value in column 3 (and method 4 in column 4) on the edited
                        ' row only, zeroing it on every other row and reloading the grid.
                        If DrawDeclIOV5.method = 2 And column = 4 Then
                            DrawDeclIOV5.a(Rowx, 0) = DrawDeclIOV5.a(Rowx, 4)
                        ElseIf (DrawDeclIOV5.method = 3 Or DrawDeclIOV5.method = 4) And column = 3 Then
                            For j = 1 To DrawDeclIOV5.nrows
                                If j <> Rowx Then DrawDeclIOV5.a(j, 3) = 0
                            Next j
                            loadDataGrid()
                        ElseIf DrawDeclIOV5.method = 4 And column = 4 Then
                            For j = 1 To DrawDeclIOV5.nrows
                                If j <> Rowx Then DrawDeclIOV5.a(j, 4) = 0
                            Next j
                            loadDataGrid()
                        End If
                    End If
            End Select

            ' For LOT, rows 1 to 5 of grid column 5 map to parameter slots in a(k, 0): rows 1, 2,
            ' 3, 4 and 5 go to k = 2, 1, 4, 0 and 3.
            If DrawDeclIOV5.yext = "LOT" AndAlso Rowx <= 5 And Problem.CurrentCell.ColumnIndex = 5 Then
                Row = Rowx
                Select Case Row
                    Case 1
                        DrawDeclIOV5.a(2, 0) = hVal(inTextr)
                    Case 2
                        DrawDeclIOV5.a(1, 0) = hVal(inTextr)
                    Case 4
                        DrawDeclIOV5.a(0, 0) = hVal(inTextr)
                    Case 5
                        DrawDeclIOV5.a(3, 0) = hVal(inTextr)
                    Case 3
                        DrawDeclIOV5.a(4, 0) = hVal(inTextr)
                End Select
            End If

            ' For AGGx, rows 0 to 9 of grid column 7 are also stored in column 0 of a.
            If DrawDeclIOV5.yext = "AGGx" AndAlso Rowx <= 9 And Problem.CurrentCell.ColumnIndex = 7 Then
                Row = Rowx
                DrawDeclIOV5.a(Row, 0) = hVal(inTextr)
                Select Case Row
                    Case 0
                        DrawDeclIOV5.a(0, 0) = hVal(inTextr)
                    Case 1
                        DrawDeclIOV5.a(1, 0) = hVal(inTextr)
                    Case 2
                        DrawDeclIOV5.a(2, 0) = hVal(inTextr)
                    Case 3
                        DrawDeclIOV5.a(3, 0) = hVal(inTextr)
                    Case 4
                        DrawDeclIOV5.a(4, 0) = hVal(inTextr)
                End Select
            End If
        End If

        ' BAL keeps text from column 2 onward in f, shifted left by one; PRO keeps text from
        ' column 10 onward in f, so column 10 lands in f column 1.
        If DrawDeclIOV5.yext = "BAL" And column > 1 Then DrawDeclIOV5.f(Rowx - ABPOMQM5.addtoprow, column - 1) = inTextr
        If DrawDeclIOV5.yext = "PRO" And column >= 10 Then DrawDeclIOV5.f(Rowx - ABPOMQM5.addtoprow, column - 9) = inTextr
        ' For LAY with minmaxtog 1, the lower block is mirrored across the diagonal: the value
        ' goes to a at the transposed position and to the grid cell at column Rowx-ncols-1, row
        ' ncols+current column. In column 0 the raw text is copied instead.
        If DrawDeclIOV5.yext = "LAY" And Rowx >= DrawDeclIOV5.ncols + 1 And DrawDeclIOV5.minmaxtog = 1 Then
            If Problem.CurrentCell.ColumnIndex <> 0 Then
                DrawDeclIOV5.a(DrawDeclIOV5.ncols + Problem.CurrentCell.ColumnIndex + 1, Rowx - DrawDeclIOV5.ncols - 1) = hVal(inTextr)
                ' Mono raises CellValueChanged for an equal value too, so only a change is written.
                If CStr(Problem.Item(Rowx - DrawDeclIOV5.ncols - 1, DrawDeclIOV5.ncols + Problem.CurrentCell.ColumnIndex).Value) <> CStr(hVal(inTextr)) Then Problem.Item(Rowx - DrawDeclIOV5.ncols - 1, DrawDeclIOV5.ncols + Problem.CurrentCell.ColumnIndex).Value = hVal(inTextr)
            Else
                Problem.Item(Rowx - DrawDeclIOV5.ncols - 1, DrawDeclIOV5.ncols + Problem.CurrentCell.ColumnIndex).Value = inTextr
            End If
        End If

        ' For INV row 3, a "%" in the typed text marks the value as a percentage by storing a(3,1)
        ' as a negative number.
        If DrawDeclIOV5.yext = "INV" And Rowx = 3 Then
            If InStr(inText, "%") > 0 Then
                DrawDeclIOV5.a(3, 1) = -DrawDeclIOV5.a(3, 1)
            End If
        End If

        If DrawDeclIOV5.yext = "MAT" Then
            ' Editing any of the first four MAT columns rebuilds the results tree for that row.
            If column <= 3 Then results.buildTree2(Rowx)
        End If
    End Sub

    ''' <summary>
    ''' Removes every comma before Val, treating each as a grouping mark: "12,5" gives 125,
    ''' not 12.5.
    ''' </summary>
    Private Function hVal(ByVal inText As String) As Object
        Dim i As Integer
        Dim n As Integer
        Dim l As String
        Dim r As String
        ' Each call removes only the first comma and recurses until none is left; Val then reads
        ' leading digits only, so "1,234abc" becomes "1234abc" and yields 1234.
        i = InStr(inText, ",")
        If i = 0 Then
            hVal = Val(inText)
        Else
            If i > 1 Then
                l = DrawDeclIOV5.leftx(inText, i - 1)
            Else
                l = ""
            End If
            n = Len(inText)
            If i < n Then
                r = DrawDeclIOV5.rightx(inText, n - i)
            Else
                r = ""
            End If
            hVal = hVal(l & r)
        End If
    End Function

End Class
