' Fills one row of the Problem grid from the model's data arrays, choosing the layout by the model
' code in yext and the variant code in yext2. The grid row index is shifted to a logical row prow
' when fixed column headings exist. Logical row 0 becomes the heading row, built from ycname or
' yrname, and later rows take numbers from a, formatted by hFrmt. A second chain of model-specific
' branches then overwrites or adds cells: side tables, labels, blanks or the marker held in
' blankit. Nothing is written unless iStartEdit is True, so rows can only be loaded after it is
' set.
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataGridViewCell

Partial Public Class dataFormV5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row is the grid row to fill; it is passed ByRef but never changed here. Negative rows and
    ''' calls made while iStartEdit is False return without touching the grid.
    ''' </summary>
    Public Sub problemLoadRow(ByRef Row As Integer)
        ' set up heading for data rows and load in netork models

        Dim prow
        Dim j
        Dim K As Integer

        ' Add fixed 1 to numeric fixedcolheadings
        Dim iwrite As Integer
        Dim w
        Dim iw As Integer
        iw = 0
        If Row < 0 Then Exit Sub
        If iStartEdit = False Then Exit Sub
        ' Marker string written into cells that hold no data for the current model; the blocks
        ' below reuse it.
        blankit = "xxxxxxx"
        prow = Row
        ' With fixed headings, grid row 0 gives logical row 1. The heading block below therefore
        ' runs only when fixedcolheadings is 0 and Row is 0.
        If fixedcolheadings > 0 Then prow = prow + 1

        If prow = 0 Then
            ' The column 0 heading is set only when at least one column is loaded.
            If nload > 0 Then Me.Problem(0, Row).Value = ycname(0)

            ' FOR widens the grid so that columns 1 to nload exist before the loop writes them.
            If yext = "FOR" And Problem.Columns.Count < nload + 1 Then Problem.ColumnCount = nload + 1

            For j = 1 To nload
                ' Names the sign, RHS and equation columns at ncols-1, ncols and ncols+1. The loop
                ' shows these names as headings only if nload reaches those indices.
                If yext = "LIN" Or yext = "INT" Or yext = "MIX" Or yext = "GOA" Then
                    ycname(ncols) = "RHS"
                    ycname(ncols - 1) = " "
                    ycname(ncols + 1) = "Equation form"
                End If
                If yext = "LAY" Then
                    Me.Problem.Item(j, Row).Value = yrname(j)
                Else
                    Me.Problem.Item(j, Row).Value = ycname(j)
                End If
            Next j
            If yext = "LIN" = True Then
                ' Row 0 is addressed directly; here Row is always 0, because prow is 0 only
                ' without fixed headings.
                Me.Problem.Item(nload + 1, 0).value = ycname(ncols + 1)
            End If

            If yext = "LOT" Then
                ' The Try swallows the error when the grid has too few columns, leaving the
                ' side-table heading unset; the AGG block below works the same way.
                Try
                    Me.Problem(4, Row).Value = extraname(0)
                    Me.Problem(5, Row).Value = "Value"

                Catch
                End Try
            End If
            If yext = "AGG" Then
                Try
                    Me.Problem(6, Row).Value = extraname(0)
                    Me.Problem(7, Row).Value = "Value"
                Catch

                End Try
            End If

            If yext = "NET" And submodel = 2 Then
                Me.Problem(0, Row).Value = netOption(a(0, 0))
            End If

        Else
            ' Data rows run from logical row 1 up to nrows plus addtoprow, and the array row read
            ' is prow - addtoprow. For example, with addtoprow 1, logical row 3 reads a(2, j).
            If prow <= nrows + addtoprow Then
                Me.Problem(0, Row).Value = yrname(prow - addtoprow)
                K = nload

                If yext = "LIN" Or yext = "MIX" Or yext = "INT" Then K = nload + 1
                For j = 1 To K
                    w = a(prow - addtoprow, j)
                    ' PRO columns from 10 and BAL columns from 2 skip the value from a here; the
                    ' PRO and BAL branches further down fill them from f.
                    If yext = "PRO" And j >= 10 Then GoTo noload
                    If yext = "BAL" And j >= 2 Then GoTo noload
                    If j < Problem.ColumnCount Then
                        ' Zero is shown as a blank only when ZEROESTSM is checked. Any nonzero
                        ' value, or any value when it is unchecked, goes through hFrmt.
                        If results.ZEROESTSM.Checked = False Or w <> 0 Then
                            Me.Problem.Item(j, Row).Value = hFrmt(w)
                        Else 'remove options for time series data
                            Me.Problem.Item(j, Row).Value = " "
                        End If
                    End If
noload:
                    ' TRA blanks the last loaded column of grid row nrows.
                    If yext = "TRA" And Row = nrows And j = nload Then
                        Me.Problem.Item(j, Row).Value = " "
                    End If
                    If yext = "BRE" Then
                        If submodel < 3 Then
                            ' BRE submodels 1 and 2 replace column 1 with a label: code 1 gives
                            ' "Fixed cost", any other value "Variable cost".
                            If j = 1 Then
                                If a(prow, 1) = 1 Then
                                    Me.Problem(1, Row).Value = "Fixed cost"
                                Else
                                    Me.Problem(1, Row).Value = "Variable cost"
                                End If
                            End If
                            ' Submodel 2 marks column 3 of logical rows 1 and 2, and column 2 of
                            ' row 3.
                            If submodel = 2 Then
                                If j = 3 And prow <= 2 Then Me.Problem.Item(j, Row).Value = blankit
                                If j = 2 And prow = 3 Then Me.Problem.Item(j, Row).Value = blankit
                            End If
                        End If
                    End If
                    If yext = "PRD" And prow = 1 And j = 1 Then Me.Problem.Item(j, Row).Value = blankit
                    ' DEC2 marks every column except column 2 in logical row 1.
                    If yext2 = "DEC2" And j <> 2 And prow = 1 Then Me.Problem.Item(j, Row).Value = blankit
                    ' In the sign column of LP-type models, codes 1 to 3 are replaced by
                    ' signs(code), so 2.0 shows signs(2). Other values keep the number written
                    ' earlier. The INT/MIX type row at the bottom jumps past this block.
                    If ((yext = "LIN" Or yext = "INT" Or yext = "MIX" Or yext = "GOA") And j = ncols - 1) Then
                        If ((yext = "MIX" Or yext = "INT") And prow = Problem.RowCount - 1) Then GoTo notvarmax
                        If (prow - addtoprow) > 0 Then
                            If a(prow - addtoprow, j) >= 1.0# And a(prow - addtoprow, j) <= 3.0# Then
                                Me.Problem.Item(j, Row).Value = signs(a(prow - addtoprow, j))

                            End If
                        Else
                            ' With no array row behind it (prow - addtoprow of 0 or less), the
                            ' sign cell is blanked.
                            Me.Problem.Item(j, Row).Value = " "

                        End If

                    End If
notvarmax:
                    ' The RHS column stays blank on logical row 1.
                    If ((yext = "LIN" Or yext = "INT" Or yext = "MIX") And j = ncols And prow = 1) Then
                        Me.Problem.Item(j, Row).Value = " "
                    End If
                    ' The equation text comes from lp_makeEquation(prow - 1). INT and MIX rows
                    ' past nrows get an empty string, so the type row shows no equation.
                    If yext = "LIN" And j = ncols + 1 Then
                        Me.Problem.Item(j, Row).Value = lp_makeEquation(prow - 1)
                    ElseIf (yext = "INT" Or yext = "MIX") And j = ncols + 1 And prow <= nrows Then
                        Me.Problem.Item(j, Row).Value = lp_makeEquation(prow - 1)
                    ElseIf (yext = "INT" Or yext = "MIX") And j = ncols + 1 And prow > nrows Then
                        Me.Problem.Item(j, Row).Value = ""
                    End If
                    ' Maps code 1 to "<=", 2 to "=" and any other value to ">=". Cells are
                    ' addressed by Row, and values are read from a(prow - 1, j).
                    If yext = "LIN" And j = Problem.ColumnCount - 3 And prow >= 2 Then
                        If (a(prow - 1, j) = 1) Then
                            dataform.Problem.Item(j, Row).Value = "<="
                        ElseIf (a(prow - 1, j) = 2) Then
                            dataform.Problem.Item(j, Row).Value = "="
                        Else

                            dataform.Problem.Item(j, Row).Value = ">="
                        End If
                    End If

                    If yext = "MIX" And j = Problem.ColumnCount - 3 And prow >= 2 Then
                        If (a(prow - 1, j) = 1) Then
                            dataform.Problem.Item(j, Row).Value = "<="
                        ElseIf (a(prow - 1, j) = 2) Then
                            dataform.Problem.Item(j, Row).Value = "="
                        Else
                            dataform.Problem.Item(j, Row).Value = ">="
                        End If
                    End If

                    ' On the bottom row of INT and MIX, code 1 shows "Integer", 2 shows "Real" and
                    ' anything else "0/1"; the last two columns are left alone. These cells are
                    ' addressed by prow rather than Row.
                    If (((yext = "INT") Or (yext = "MIX")) And (prow = Problem.RowCount - 1) And (j < Problem.ColumnCount - 2)) Then
                        If (a(prow, j) = 1) Then
                            dataform.Problem.Item(j, prow).Value = "Integer"
                        ElseIf (a(prow, j) = 2) Then
                            dataform.Problem.Item(j, prow).Value = "Real"
                        Else
                            dataform.Problem.Item(j, prow).Value = "0/1"
                        End If
                    End If
                    If yext = "MIX" And prow = Problem.RowCount - 1 And j = 0 Then
                        dataform.Problem.Item(j, prow).Value = "Click here to set all variable types"
                    End If
                    ' On INV logical row 3, a negative value is written to column 1 as a
                    ' percentage without its sign, so -5 becomes "5%". If several columns are
                    ' negative, the last one wins.
                    If yext = "INV" And prow = 3 Then
                        If a(prow, j) < 0 Then
                            Me.Problem(1, Row).Value = Format(-a(prow, j), "") + "%"
                        End If
                    End If
                Next j
                ' Load in raw materials table after demand table
            ElseIf prow > nrows + 1 And yext = "SIM" Then
                Me.Problem(0, Row).Value = yrname(prow)
                Me.Problem(1, Row).Value = a(prow, 1)
                Me.Problem(2, Row).Value = "xxxxxx"


            End If
            ' This chain runs for every data row, including rows past nrows, and only its first
            ' matching condition applies.
            If yext = "AGG" Then
                Select Case submodel
                    Case 1
                        Me.Problem(5, Row).Value = " "
                        ' AGG submodel 1 fills the side table in columns 6 and 7 up to minrows.
                        ' Because iw is Integer, a(prow, 7) is rounded before hFrmt: 2.5 becomes 2
                        ' and 3.5 becomes 4 under banker's rounding.
                        If prow <= minrows Then
                            Me.Problem(6, Row).Value = extraname(prow)
                            iw = a(prow, 7)
                            Me.Problem(7, Row).Value = hFrmt(iw)
                            If prow = 5 Then
                                ' The row 5 label depends on minmaxtog: 1 gives "Backorder cost",
                                ' and anything else gives "Lost sales cost". extraname(5) is
                                ' overwritten with it.
                                If minmaxtog = 1 Then extraname(5) = "Backorder cost" Else extraname(5) = "Lost sales cost"
                                Me.Problem(6, Row).Value = extraname(5)
                            End If
                        Else
                            Me.Problem(6, Row).Value = " "
                            Me.Problem(7, Row).Value = " "
                        End If
                    Case 2
                        Me.Problem(5, Row).Value = " "
                        ' Submodel 2: rows 1 to 4 and 8 show name and value; row 5 shows "Not
                        ' allowed" when minmaxtog is 1; row 6 is filled only when booknumber is 5;
                        ' all other rows are blanked.
                        Select Case prow
                            Case 1, 2, 3, 4, 8
                                Me.Problem(6, Row).Value = extraname(prow)
                                iw = a(prow, 7)
                                Me.Problem(7, Row).Value = hFrmt(iw)
                            Case 5
                                Me.Problem(6, Row).Value = extraname(prow)
                                If minmaxtog = 1 Then
                                    Me.Problem(7, Row).Value = "Not allowed"
                                Else
                                    iw = a(prow, 7)
                                    Me.Problem(7, Row).Value = hFrmt(iw)
                                End If
                            Case 6
                                If booknumber = 5 Then
                                    Me.Problem(6, Row).Value = "Idle RT Capacity cost "
                                    iw = a(prow, 7)
                                    Me.Problem(7, Row).Value = hFrmt(iw)
                                Else
                                    Me.Problem(6, Row).Value = " "
                                    Me.Problem(7, Row).Value = " "

                                End If
                            Case 7, 9
                                Me.Problem(6, Row).Value = " "
                                Me.Problem(7, Row).Value = " "

                            Case Else
                                Me.Problem(6, Row).Value = " "
                                Me.Problem(7, Row).Value = " "
                        End Select
                End Select
            ElseIf yext = "BAL" Then

                ' BAL fills columns 2 to ncols from f, shifted one column, so column 2 shows
                ' f(prow, 1); index errors are swallowed.
                For j = 2 To ncols
                    Try
                        Me.Problem.Item(j, Row).Value = f(prow, j - 1)
                    Catch
                    End Try
                Next j
            ElseIf yext = "FOR" And wtdmovavg = -1 And submodel = 1 Then
                ' add a date column for forecasting starting with 1
                If prow <= Val(results.scrollTexts1.Value) Then
                    Dim stra As String
                    Select Case prow
                        Case 1
                            stra = "Most recent period"
                        Case 2
                            stra = "2nd most recent period"
                        Case 3
                            stra = "3rd most recent period"
                        Case Else
                            ' Str puts a leading space before positive numbers, so row 4 reads "
                            ' 4th most recent period" and row 21 reads " 21th most recent period".
                            stra = Str(prow) + "th most recent period"
                    End Select
                    Me.Problem(3, Row).Value = stra
                    Me.Problem(4, Row).Value = Str(a(prow, 0))
                Else
                    Me.Problem(3, Row).Value = " "
                    Me.Problem(4, Row).Value = " "

                End If
            ElseIf yext = "FOR" And submodel = 3 And prow = 1 Then
                ' FOR submodel 3 marks columns 2 to ncols of logical row 1.
                For j = 2 To ncols
                    Me.Problem.Item(j, Row).Value = blankit
                Next j
            ElseIf yext = "LOT" Then

                Try
                    If prow <= 5 Then
                        Me.Problem(4, Row).Value = extraname(prow)
                    End If
                Catch
                End Try
                ' Rows map to a(k, 0) out of order: 1 to a(2,0), 2 to a(1,0), 3 to a(4,0), 4 to
                ' a(0,0) and 5 to a(3,0). iw rounds to Integer and Str adds a leading space, so
                ' 12.6 shows " 13".
                If prow <= 5 Then
                    Select Case prow
                        Case 1
                            iw = (a(2, 0))
                        Case 2
                            iw = (a(1, 0))
                        Case 4
                            iw = (a(0, 0))
                        Case 5
                            iw = (a(3, 0))
                        Case 3
                            iw = (a(4, 0))
                    End Select

                    Try
                        Me.Problem(5, Row).Value = Str(iw)
                    Catch
                    End Try
                End If

            ElseIf yext = "LAY" And prow = nrows / 2 Then
                For j = 0 To nload
                    ssRowCellBackColor(Problem, Row, j, Color.FromName("black"))

                    Me.Problem.Item(j, Row).Value = ""

                Next j
            ElseIf yext = "LAY" And prow > nrows / 2 Then

                ' iWrite counts rows below the separator. The first gets "Distance Table" and the
                ' column names. Later rows get ycname(iWrite - 1) in column 0, so nrows 8 and prow
                ' 6 give ycname(1). The last column always gets a marker.
                iWrite = prow - (nrows / 2)
                If prow - (nrows / 2) = 1 Then
                    Me.Problem(0, Row).Value = "Distance Table"
                    For j = 1 To nload
                        Me.Problem.Item(j, Row).Value = ycname(j)
                    Next j
                ElseIf iWrite >= 1 Then
                    Me.Problem.Item(0, Row).Value = ycname(iWrite - 1)
                    Me.Problem.Item(nload, Row).Value = ""
                End If
                Me.Problem.Item(Problem.ColumnCount - 1, Row).Value = "xxxxxx"
            ElseIf yext = "LAY" Then
                ' In the upper LAY rows, the last column shows the name indexed by a(prow, 0) when
                ' it is positive. DoEvents lets the form process pending messages while rows load.
                If a(prow, 0) > 0 Then
                    Me.Problem.Item(Problem.ColumnCount - 1, Row).Value = ycname(a(prow, 0))

                    Application.DoEvents()
                Else

                    Me.Problem.Item(Problem.ColumnCount - 1, Row).Value = " "
                End If
            ElseIf yext = "PRO" Then

                ' PRO writes f(prow, 1) to f(prow, 7) into columns 10 to 16, the columns skipped
                ' at noload.
                For j = 1 To 7
                    Try
                        Me.Problem.Item(j + 9, Row).Value = f(prow, j)
                    Catch
                    End Try
                Next j
            ElseIf yext = "WAI" And prow = 1 Then
                ' WAI shows submodname on logical row 1.
                Me.Problem(0, Row).Value = submodname
                Me.Problem(1, Row).Value = " "
            ElseIf yext2 = "QUA1" Then
                ' QUA1 replaces zeros in a(prow, 1) with 1 from row 3 on, changing the array
                ' itself. Rows 3 and 4 then show qualityword(3 - code) and qualityword(4 - code),
                ' so code 1 on row 4 gives qualityword(3).
                If prow >= 3 And a(prow, 1) = 0 Then a(prow, 1) = 1
                If prow = 3 Then
                    Me.Problem(1, Row).Value = qualityword(3 - a(prow, 1))
                ElseIf prow = 4 Then
                    Me.Problem(1, Row).Value = qualityword(4 - a(prow, 1))
                End If
            ElseIf yext2 = "INV5" Then
                ' INV5 marks columns 2 and 3 of rows 1 to 3, blanks row 4 and writes the lower
                ' table's headings on row 5.
                If prow <= 3 Then
                    Me.Problem.Item(2, Row).Value = blankit
                    Me.Problem.Item(3, Row).Value = blankit
                End If
                If prow = 4 Then
                    For j = 0 To 3
                        Me.Problem.Item(j, Row).Value = " "
                    Next
                End If
                If prow = 5 Then
                    Me.Problem(1, Row).Value = "LOWER"
                    Me.Problem(2, Row).Value = "UPPER"
                    Me.Problem(3, Row).Value = "PRICE"
                End If
            ElseIf yext2 = "INV10" Then
                ' INV10 marks column 2 of rows 1 to 3, clears row 3 when minmaxtog is 2, blanks
                ' row 4 and writes headings on row 5.
                If prow <= 3 Then
                    Me.Problem.Item(2, Row).Value = blankit
                End If
                If prow = 3 And minmaxtog = 2 Then
                    Me.Problem(0, Row).Value = ""
                    Me.Problem(1, Row).Value = ""
                    Me.Problem(2, Row).Value = ""
                End If
                If prow = 4 Then
                    For j = 0 To 2
                        Me.Problem.Item(j, Row).Value = " " 'BLANK NOW ON THE BOTTOM
                    Next
                End If
                If prow = 5 Then
                    Me.Problem(1, Row).Value = "DEMAND"
                    Me.Problem(2, Row).Value = "PROBABILITY"
                End If

            ElseIf yext2 = "INV11" Then
                ' INV11 only clears columns 0 and 1 of row 3 when minmaxtog is 2.
                If prow = 3 And minmaxtog = 2 Then
                    Me.Problem(0, Row).Value = ""
                    Me.Problem(1, Row).Value = ""
                End If

            ElseIf yext2 = "INV8" Then
                ' INV8 marks column 2 of rows 1 to 4, blanks row 5 and writes headings on row 6.
                If prow <= 4 Then
                    Me.Problem.Item(2, Row).Value = blankit
                End If

                If prow = 5 Then
                    Me.Problem(1, Row).Value = ""
                    Me.Problem(2, Row).Value = ""
                End If
                If prow = 6 Then
                    Me.Problem(1, Row).Value = "Value"
                    Me.Problem(2, Row).Value = "Probability"
                End If
            ElseIf yext2 = "DEC4" Then
                ' DEC4 marks column 2 of rows 1 to 3, blanks row 4 and writes headings on row 5.
                If prow <= 3 Then
                    Me.Problem.Item(2, Row).Value = blankit
                End If
                If prow = 4 Then
                    Me.Problem(1, Row).Value = ""
                    Me.Problem(2, Row).Value = ""
                End If
                If prow = 5 Then
                    Me.Problem(1, Row).Value = "Demand"
                    Me.Problem(2, Row).Value = "Probability"
                End If

            ElseIf prow = 1 And yext = "LEA" Then
                ' LEA shows exptog(submodel) on logical row 1.
                Me.Problem(0, Row).Value = exptog(submodel)
                Me.Problem(1, Row).Value = " "
            ElseIf (yext = "MIX" And (prow = (nrows + 1))) Then
                ' On the MIX row at nrows+1, codes are read from a(nrows, j). Codes up to 3
                ' display mixedtype(code) in columns 1 to ncols-2, and the sign and RHS cells are
                ' blanked; index errors are swallowed.
                For j = 1 To ncols - 2
                    If a(prow - 1, j) <= 3 Then
                        Try
                            Me.Problem.Item(j, Row).Value = mixedtype(a(prow - 1, j))

                            Me.Problem.Item(ncols, Row).Value = " "
                            Me.Problem.Item(ncols - 1, Row).Value = " "

                        Catch

                        End Try

                    End If
                Next j
            End If


        End If
    End Sub

End Class
