' Parses tab- or line-separated text from the clipboard into a string grid, reshapes it into a
' second grid, and copies that grid's headings, row names and values into the current problem.
' myomlabPaste is the entry point: it fills wIn from the text, folds repeated column blocks and
' row blocks into wOut, then applies fixes chosen by yext and submodel using the insert, delete,
' swap and transpose helpers. All helpers work on the shared module-level wOut and its inclusive
' bounds wOutIEnd and wOutJEnd, so they only give sensible results after myomlabPaste has set
' those bounds. When pasteType is 0, pasteValues then checks the grid size against nrows and
' ncols, reports mismatches and writes the cells out, converting numbers with hwCSng.
Option Strict Off
Option Explicit On
Module myOMlabPaste
    ''' <summary>
    ''' Character code that ends a cell as a tab does. With the default of 10 it is the same
    ''' character as vbLf, so it adds no separator of its own.
    ''' </summary>
    Public delimeter As Integer = 10
    ''' <summary>
    ''' Raw parsed cells indexed (row, column), each from 0 to 100; text with more rows or columns
    ''' raises an out-of-range error during parsing.
    ''' </summary>
    Dim wIn(100, 100) As String
    ''' <summary>
    ''' Reshaped grid: row 0 holds column headings and column 0 holds row names, which is how
    ''' pasteValues reads it. Only cells 0..wOutIEnd by 0..wOutJEnd count; cells beyond the bounds
    ''' may keep stale values.
    ''' </summary>
    Dim wOut(100, 100) As String
    ''' <summary>
    ''' Inclusive last indices, not counts: a grid of 3 rows has wOutIEnd = 2. They are Object, so
    ''' their arithmetic is late-bound under Option Strict Off.
    ''' </summary>
    Dim wInIEnd, wInJEnd, wOutIEnd, wOutJEnd As Object
    ''' <summary>
    ''' Shared loop counters: a caller looping over module-level j must not call insertRow or
    ''' DeleteRow inside that loop, because both also loop over j.
    ''' </summary>
    Dim i, ii, j, l As Integer
    ''' <summary>
    ''' Set True once parsing ends and False just before values are pasted.
    ''' </summary>
    Dim ioriginalData As Boolean
    ''' <summary>
    ''' When True, pasteValues writes headings into the grid control's columns instead of ycname;
    ''' each paste resets it to False.
    ''' </summary>
    Dim checkColHeaders As Boolean
    ''' <summary>
    ''' The bound shrinks first, so the inner loop's jj + 1 reaches exactly the old last column.
    ''' Example: wOutJEnd 4, delete 1 makes the bound 3 and moves columns 2, 3, 4 into 1, 2, 3.
    ''' </summary>
    Public Sub deleteColumn(ByVal j As Object)
        wOutJEnd = wOutJEnd - 1
        For i = 0 To wOutIEnd
            For jj = j To wOutJEnd
                wOut(i, jj) = wOut(i, jj + 1)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Same shifting as deleteColumn, applied to rows. An index one past the last row leaves the
    ''' loop empty and only drops the last row from the bound.
    ''' </summary>
    Public Sub DeleteRow(ByVal i As Object)
        wOutIEnd = wOutIEnd - 1
        For ii = i To wOutIEnd
            For j = 0 To wOutJEnd
                wOut(ii, j) = wOut(ii + 1, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' A trailing % divides by 100: "12.5%" gives 12.5 * 0.01 = 0.125. Empty text returns 0. With
    ''' On Error Resume Next, a failed CSng skips the assignment, so unparsable text also returns 0.
    ''' </summary>
    Public Function hwCSng(ByVal word As String) As Single
        On Error Resume Next
        l = Len(word)
        If l > 0 Then
            If Right(word, 1) = "%" Then
                word = Left(word, l - 1)
                hwCSng = CSng(word) * 0.01
                Exit Function
            End If
        End If
        If word <> "" Then hwCSng = CSng(word)
    End Function
    ''' <summary>
    ''' Columns are copied from the last one down to j, so each value moves before its cell is
    ''' overwritten. Example: wOutJEnd 2, insert at 1 moves 2 to 3 and 1 to 2, then blanks column 1
    ''' and sets the bound to 3. There is no check against the upper bound of 100.
    ''' </summary>
    Sub insertColumn(ByVal j As Object)
        For jj = wOutJEnd To j Step -1
            For i = 0 To wOutIEnd
                wOut(i, jj + 1) = wOut(i, jj)
            Next
        Next
        For i = 0 To wOutIEnd
            wOut(i, j) = ""
        Next
        wOutJEnd = wOutJEnd + 1
    End Sub
    ''' <summary>
    ''' Mirror of insertColumn for rows: it shifts rows i..wOutIEnd down by one, blanks row i and
    ''' grows wOutIEnd.
    ''' </summary>
    Sub insertRow(ByVal i As Object)
        For ii = wOutIEnd To i Step -1
            For j = 0 To wOutJEnd
                wOut(ii + 1, j) = wOut(ii, j)
            Next
        Next
        For j = 0 To wOutJEnd
            wOut(i, j) = ""
        Next
        wOutIEnd = wOutIEnd + 1
    End Sub
    ''' <summary>
    ''' Swaps two whole columns over rows 0..wOutIEnd through a buffer; swapping a column with
    ''' itself changes nothing.
    ''' </summary>
    Public Sub InterchangeCols(ByVal j1 As Object, ByVal j2 As Object)
        Dim a(100) As Object
        For i = 0 To wOutIEnd
            a(i) = wOut(i, j1)
            wOut(i, j1) = wOut(i, j2)
            wOut(i, j2) = a(i)
        Next
    End Sub
    ''' <summary>
    ''' Copies into a separate buffer, because for a grid that is not square, transposing in place
    ''' would overwrite cells before they move. Example: 3 by 5 (bounds 2, 4) becomes 5 by 3 (bounds
    ''' 4, 2).
    ''' </summary>
    Private Sub Transpose()
        Dim woutc(100, 100) As String
        Dim aux As Object
        For i = 0 To wOutIEnd
            For j = 0 To wOutJEnd
                woutc(j, i) = wOut(i, j)
            Next
        Next
        aux = wOutIEnd
        wOutIEnd = wOutJEnd
        wOutJEnd = aux
        For i = 0 To wOutIEnd
            For j = 0 To wOutJEnd
                wOut(i, j) = woutc(i, j)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Runs the whole paste: parse, fold blocks, apply fixes for each module, optionally paste,
    ''' then refresh. Any value of pasteType other than 0 stops after reshaping wOut.
    ''' </summary>
    Public Sub myomlabPaste(ByVal pasteType As Integer)
        'pasteType = 0 paste values
        Dim coinW As String
        Dim coinb As Object
        Dim coinj As Integer
        Dim i As Integer
        Dim word, word1, word2 As String
        Dim auxRow, auxCol As Object
        Dim iocount As Object
        Dim numofprodcol, index As Integer
        Dim com1, com2 As Integer
        Dim inIEnd, inJEnd As Integer
        Dim wInIColEnd, wInJRowEnd As Object
        Dim jmaxRow As Integer
        Dim noempty As Integer
        Dim ronNoempty As Boolean
        Dim index1, index2 As Integer
        Dim rondnw As Boolean
        Dim commaCol As Integer
        Dim icol As Integer
        Dim kprueba As Integer
        Dim WritableArray() As String
        checkColHeaders = False
        ' ReDim without Preserve blanks both grids, so cells from an earlier paste cannot leak
        ' into this one.
        ReDim wOut(100, 100)
        ReDim wIn(100, 100)
        wOutIEnd = 0
        wOutJEnd = 0

        Dim Stext As String = Clipboard.GetText(TextDataFormat.UnicodeText)
        ' An empty clipboard, or one that holds no text, gives "" here and ends the paste with a
        ' message.
        If Stext = "" Then
            MsgBox("The clipboard is empty. Please press the copy icon in MyLab")
            Exit Sub
        End If
        i = 0
        j = 0
        index1 = 0
        word = ""
        ' Consumes Stext one character at a time from the front and drops that character at the
        ' bottom of the loop. CR is ignored, so CRLF line ends behave like LF; tab, LF, the
        ' delimeter character and ";" end a cell, and LF also ends the row.
        Do
            word1 = Left(Stext, 1)
            Select Case word1
                Case vbCr
                Case vbTab, vbLf, Chr(delimeter), ";"
                    wIn(i, j) = word
                    ' index1 counts the non-empty cells in the current row. inIEnd records the
                    ' last row that has data, and inJEnd records the widest non-empty column seen
                    ' so far.
                    If word <> "" Then
                        index1 = index1 + 1
                        inIEnd = i
                        If j > inJEnd Then inJEnd = j
                    End If
                    j = j + 1
                    word = ""
                    If word1 = vbLf Then
                        ' A line with at most one non-empty cell, such as a title, is not kept: i
                        ' goes down then up, so the next line overwrites the same row. Example:
                        ' "Results" followed by LF leaves i at 0.
                        If index1 <= 1 Then
                            i = i - 1
                        End If
                        i = i + 1
                        j = 0
                        index1 = 0
                    End If
                Case """"
                    ' A quoted cell runs to the next quote, so separators inside it do not split
                    ' it. Stext is cut past the closing quote and Continue Do skips the normal
                    ' one-character removal. A quote with no partner falls through and is dropped
                    ' like any other character.
                    index2 = InStr(2, Stext, """")
                    If index2 <> 0 Then
                        word = Mid(Stext, 2, index2 - 2)
                        l = Len(Stext)
                        If l > index2 Then
                            Stext = Right(Stext, l - index2)
                            Continue Do
                        End If
                        Exit Do
                    End If
                Case Else
                    word = word & word1
            End Select
            l = Len(Stext)
            If l < 1 Then Exit Do
            Stext = Right(Stext, l - 1)
        Loop
        ' Keeps the final cell when the text does not end with a separator.
        If word <> "" Then wIn(i, j) = word
        wInIEnd = inIEnd
        wInJEnd = inJEnd
        ioriginalData = True

        '**** Look for the inequal columns and distribute the data to the proper
        '     columns
        coinW = wIn(0, 1)
        ' Detects tables laid side by side that repeat their headings. It looks for the column-1
        ' heading again from column 3 up to half the width. Example: headings Name,A,B,Name,A,B
        ' give inJEnd 5; the search covers j 3 to 4, finds "A" at 4, and sets the block width to
        ' 3. If there is no repeat, the block width is the full width.
        wInJRowEnd = inJEnd + 1
        For j = 3 To 1 + (inJEnd + 1) / 2
            If (wIn(0, j) = coinW) Then
                wInJRowEnd = j - 1
                Exit For
            End If
        Next

        wOutIEnd = 0
        wOutJEnd = 0
        auxRow = 0
        ' Each block's rows are stacked under the previous block. Blocks after the first skip
        ' their heading row, and rows with no non-empty cell are dropped. Example: width 6 with
        ' block width 3 gives 2 blocks.
        For iocount = 1 To (inJEnd + 1) / wInJRowEnd
            If iocount = 1 Then coinb = 0 Else coinb = 1
            For i = coinb To inIEnd
                ronNoempty = False
                For j = 0 To wInJRowEnd - 1
                    auxCol = (iocount - 1) * wInJRowEnd + j
                    wOut(auxRow, j) = wIn(i, auxCol)
                    If wOut(auxRow, j) <> "" Then ronNoempty = True
                Next j
                If ronNoempty Then
                    auxRow = auxRow + 1
                End If
            Next i

            wOutIEnd = auxRow - 1
            wOutJEnd = wInJRowEnd - 1
            ' inIEnd and inJEnd are overwritten with the folded shape, so later blocks and the row
            ' pass below work with the folded bounds.
            inIEnd = wOutIEnd
            inJEnd = wOutJEnd
        Next iocount

        '**** Look for the inequal rows and distribute the data to the proper
        '     columns
        If wInJRowEnd = wInJEnd + 1 Then
            coinW = wIn(0, 0)
            wInIColEnd = wInIEnd + 1
            For i = 2 To 1 + (inIEnd + 1) / 2
                If (wIn(i, 0) = coinW) Then
                    wInIColEnd = i
                    Exit For
                End If
            Next

            jmaxRow = inIEnd
            wOutIEnd = 0
            wOutJEnd = 0
            auxCol = 0
            ' Each block's columns are appended to the right of the previous block. Blocks after
            ' the first skip column 0, and columns with no non-empty cell are dropped.
            For iocount = 1 To (inIEnd + 1) / wInIColEnd
                If iocount = 1 Then coinj = 0 Else coinj = 1
                For j = coinj To inJEnd
                    rondnw = False
                    For i = 0 To wInIColEnd - 1
                        auxRow = (iocount - 1) * wInIColEnd + i
                        wOut(i, auxCol) = wIn(auxRow, j)
                        If wOut(i, auxCol) <> "" Then rondnw = True
                    Next i
                    If rondnw Then
                        auxCol = auxCol + 1
                    End If
                Next j
                wOutJEnd = auxCol - 1
                wOutIEnd = wInIColEnd - 1
                inIEnd = wOutIEnd
                inJEnd = wOutJEnd

            Next iocount
            ' jmaxRow is the height before folding. If folding made the grid shorter, the result
            ' is transposed. Example: 6 rows folded into blocks of 3 gives 3 < 6, so it
            ' transposes.
            If wInIColEnd < jmaxRow + 1 Then
                Call Transpose()
            End If
        End If


        '**** Additional manipulation of the data to account for the format from
        '     MyLab
        Select Case yext
            Case "SIM"
            Case "DEC"
                If submodel = 1 Then
                    If wOut(1, 0) <> "Probability" Then
                        ' After insertRow(1), the last row is at the new wOutIEnd. It is copied
                        ' into row 1, and DeleteRow(wOutIEnd + 1) then just shrinks the bound,
                        ' dropping the copy at the end.
                        If InStr(LCase(wOut(wOutIEnd, 0)), "prob") > 0 Then
                            Call insertRow(1)
                            For j = 0 To wOutJEnd
                                wOut(1, j) = wOut(wOutIEnd, j)
                            Next
                            Call DeleteRow(wOutIEnd + 1)
                        Else
                            Call insertRow(1)
                            wOut(1, 0) = "Probabilities"
                        End If
                    End If
                End If
            Case "STA"
                ' A "breakdowns" top-left heading means the table is transposed; afterwards a
                ' blank column 0 is added.
                If InStr(LCase(wOut(0, 0)), "breakdowns") > 0 Then
                    Call Transpose()
                    Call insertColumn(0)
                End If
            Case "JOB"
                ' Makes sure column 1 is a "Received" column, adding a blank one when only three
                ' columns came in. Then each column from 3 whose heading contains "days" swaps
                ' with the column before it.
                If ncols = 4 Then
                    If wOutJEnd = 2 Then
                        Call insertColumn(1)
                        wOut(0, 1) = "Date Received"
                    End If
                    word = "Received"
                    For j = 2 To wOutJEnd
                        If InStr(wOut(0, j), word) > 0 Then Call InterchangeCols(j, 1)
                    Next
                    If wOut(0, 1) = "" Then wOut(0, 1) = "Date Received"
                    word = "days"
                    For j = 3 To wOutJEnd
                        If InStr(LCase(wOut(0, j)), word) > 0 Then Call InterchangeCols(j, j - 1)
                    Next
                End If
            Case "LOT"
                Call Transpose()
            Case "MAT"
                ' Adds blank columns 1 and 3, and also column 2 unless column 2 is already a
                ' "lead" column. Column 3 then gets the number in parentheses from each row name.
                Call insertColumn(1)
                If InStr(LCase(wOut(0, 2)), "lead") = 0 Then Call insertColumn(2)
                Call insertColumn(3)
                For i = 1 To wOutIEnd
                    If InStr(wOut(i, 0), "(") > 0 Then
                        com1 = InStr(wOut(i, 0), "(")
                        com2 = InStr(wOut(i, 0), ")")
                        ' Example: "Item (25)" gives com1 6 and com2 9, so Mid takes 2 characters
                        ' from position 7, "25", and Val gives 25.
                        wOut(i, 3) = Val(Mid$(wOut(i, 0), com1 + 1, com2 - com1 - 1))
                    End If
                Next i
                If wOutJEnd > 5 Then wOutJEnd = 5

            Case "AGG"
                ' Transposes when there are only two rows, or when the column-1 heading contains
                ' "1". If no heading mentions forecast or demand, a new row 0 labelled
                ' "Demand/Forecast" pushes the old headings down into the data.
                If wOutIEnd = 1 Or InStr(wOut(0, 1), "1") > 0 Then Call Transpose()
                For j = 0 To wOutJEnd
                    If InStr(LCase(wOut(0, j)), "forecast") > 0 Or InStr(LCase(wOut(0, j)), "demand") > 0 Then GoTo no
                Next j
                Call insertRow(0)
                wOut(0, 1) = "Demand/Forecast"
' This is reached with column 1 not about forecast or demand only when such a heading is
' elsewhere. The last column is then swapped into column 1, and the newly inserted blank column
' ends up last.
no:             If InStr(LCase(wOut(0, 1)), "forecast") = 0 And InStr(LCase(wOut(0, 1)), "demand") = 0 Then
                    Call insertColumn(1)
                    Call InterchangeCols(1, wOutJEnd)
                End If

            Case "INV"
                If submodel = 6 Then
                    If InStr(wOut(0, 1), "$") > 0 Then Call InterchangeCols(1, 2)
                End If

            Case "WOR"
                If submodel = 1 Then
                    ' The grid is transposed unless "Element" is already the top-left heading.
                    ' icol ends as the last column whose heading contains "Performance", or 0 if
                    ' there is none.
                    If InStr(wOut(0, 0), "Element") = 0 Then Call Transpose()
                    icol = 0
                    For j = 1 To wOutJEnd
                        If InStr(wOut(0, j), "Performance") > 0 Then icol = j
                    Next
                    If icol <> 1 Then
                        If icol = 0 Then 'insert one column in case performance was not pasted from MyLab
                            Call insertColumn(1)
                            wOut(0, 1) = "Performance Rating"
                        Else 'interchange columns in case performance was not in the first column
                            ' This moves the Performance column into column 1 and then drops the
                            ' empty column left in its place.
                            Call insertColumn(1)
                            ' Example: icol 3 becomes 4 after the insert; the swap puts
                            ' Performance into column 1 and the blank column into 4, which
                            ' deleteColumn(4) then removes.
                            Call InterchangeCols(1, icol + 1)
                            Call deleteColumn(icol + 1)
                        End If
                    End If
                End If

            Case "LOC"
                Select Case submodel
                    Case 1
                        ' When column 1 holds factors, dropping column 0 makes the factor names
                        ' the row names.
                        If InStr(wOut(0, 1), "Factor") > 0 Then Call deleteColumn(0)
                        If InStr(wOut(0, 1), "Weight") = 0 Then 'insert one column in case weights were not in MyLab
                            Call insertColumn(1)
                            wOut(0, 1) = "Weight"
                        End If

                    Case 3
                        commaCol = 0
                        ' Coordinates arrive as one "(x,y)" column. If that column is column 1, it
                        ' is first swapped to column 2, and it is always split into columns 2 and
                        ' 3.
                        If InStr(wOut(0, 1), ",") > 0 Then
                            Call InterchangeCols(1, 2)
                            commaCol = 2
                        ElseIf InStr(wOut(0, 2), ",") > 0 Then
                            commaCol = 2
                        End If
                        If commaCol > 0 Then
                            wOut(0, commaCol + 1) = wOut(j, com1)
                            wOutJEnd = commaCol + 1
                            For i = 1 To inIEnd
                                com1 = InStr(wOut(i, commaCol), ",")
                                ' Example: "(3,7)" has its comma at 3, so word1 = Mid(s, 2, 1) =
                                ' "3" and word2 = Mid(s, 4, 1) = "7"; the outer parentheses are
                                ' dropped.
                                word1 = Mid$(wOut(i, commaCol), 2, com1 - 2)
                                word2 = Mid$(wOut(i, commaCol), com1 + 1, Len(wOut(i, commaCol)) - 1 - com1)
                                wOut(i, commaCol) = word1
                                wOut(i, commaCol + 1) = word2
                            Next
                        End If
                        If wOutJEnd = 2 Then
                            Call insertColumn(1)
                            wOut(0, 1) = "Weight/Load"
                        End If
                        If wOut(0, 1) = "" Then wOut(0, 1) = "Weight/Load"
                        wOut(0, 2) = "X"
                        wOut(0, 3) = "Y"
                        ' The layout is fixed at four columns: names, weight/load, X and Y.
                        wOutJEnd = 3

                    Case 4
                        If InStr(wOut(0, 1), "Fixed") > 0 Then
                            Call Transpose()
                        End If
                End Select

            Case "BRE"
                ' "units" found past the first character of the row-1 name means row 1 is an extra
                ' line. Its value goes to results.scrollTexts1, the row is removed, and a "Cost
                ' type" column is filled with 1 and 2.
                If InStr(LCase(wOut(1, 0)), "units") > 1 Then 'special care to handle additional columns
                    results.scrollTexts1.Text = hwCSng(wOut(1, 1))
                    Call DeleteRow(1)
                    Call insertColumn(1)
                    wOut(0, 1) = "Cost type"
                    wOut(1, 1) = 1
                    wOut(2, 1) = 2
                End If
                ' Once transposed, the first row gets cost type 1 and the next three get 2.
                If (LCase(wOut(0, 0)) = "process type") Then
                    Call Transpose()
                    Call insertColumn(1)
                    wOut(0, 1) = "Cost type"
                    wOut(1, 1) = 1
                    wOut(2, 1) = 2
                    wOut(3, 1) = 2
                    wOut(4, 1) = 2
                End If
                If (LCase(wOut(0, 0)) = "site") Then
                    Call Transpose()
                    Call insertColumn(1)
                    wOut(1, 1) = 1
                    wOut(2, 1) = 2
                End If
                If InStr(wOut(0, 2), "Fixed") > 0 Then
                    MsgBox("In order to paste properly from MyLab you should run this model using the Break even model that is located in the Location Module.")
                End If

            Case "QUA"
                ' Eldavex must be set, and rows 0 and 1 must be named sample and mean, before the
                ' grid is transposed.
                If Eldavex And LCase(wOut(0, 0)) = "sample" And LCase(wOut(1, 0)) = "mean" Then Call Transpose()
                Select Case submodel
                    Case 5
                        If minmaxtog = 2 And wOutJEnd = ncols - 1 Then
                            Call insertColumn(0)
                            For i = 1 To wOutIEnd
                                ' Str adds a leading space for positive numbers, so row 1 is named
                                ' "Sample 1".
                                wOut(i, 0) = "Sample" & Str(i)
                            Next
                        End If
                        ' When the paste has three columns more than ncols, only the first ncols
                        ' columns are kept.
                        If minmaxtog = 2 And wOutJEnd = ncols + 2 Then wOutJEnd = ncols
                    Case 4, 6
                        If ncols = 1 And wOutJEnd > 2 Then Call Transpose()
                        If LCase(wOut(0, 2)) = "sample size" Then Call deleteColumn(2)
                End Select

            Case "FOR"
                Select Case submodel
                    Case 1
                        ' Tables with at most three rows are transposed. Wider tables are unrolled
                        ' into one "Data" column, with each row labelled by its row name plus its
                        ' column heading.
                        If wOutIEnd <= 2 Then
                            Call Transpose()
                        ElseIf wOutJEnd > 2 Or (wOutJEnd > 1 And nrows = wOutJEnd * wOutIEnd) Then
                            ' UBound(wOut, 1) is 100, so the unrolled rows must fit in rows
                            ' 1..100.
                            If wOutJEnd * wOutIEnd > UBound(wOut, 1) Then
                                MsgBox("The table has too many values to be pasted as a single column.")
                                Exit Sub
                            End If
                            ' The row names are saved first, because the unrolled rows overwrite
                            ' column 0.
                            ReDim WritableArray(wOutIEnd)
                            For i = 1 To wOutIEnd
                                WritableArray(i) = wOut(i, 0)
                            Next
                            For i = 1 To wOutIEnd
                                For j = 2 To wOutJEnd
                                    ' Example: 4 data rows, columns 1..3: column 2 goes to rows
                                    ' 5..8 and column 3 to rows 9..12, while column 1 stays in
                                    ' rows 1..4 and gets its heading added below.
                                    kprueba = (j - 1) * wOutIEnd + i
                                    wOut(kprueba, 0) = WritableArray(i) & " " & wOut(0, j)
                                    wOut(kprueba, 1) = wOut(i, j)
                                Next j
                            Next i
                            For i = 1 To wOutIEnd
                                wOut(i, 0) = wOut(i, 0) & " " & wOut(0, 1)
                            Next
                            wOutIEnd = wOutJEnd * wOutIEnd
                            wOutJEnd = 1
                            wOut(0, 1) = "Data"
                        End If
                        ' The dialog shows the headings of columns 1 and 2. When option11 is
                        ' checked, the two columns are swapped.
                        If method = 6 Then
                            myOMlabRegForm.option10.Text = wOut(0, 1)
                            myOMlabRegForm.option11.Text = wOut(0, 2)
                            myOMlabRegForm.ShowDialog()
                            If myOMlabRegForm.option11.Checked Then
                                Call InterchangeCols(1, 2)
                            End If
                        End If
                    Case 2
                        ' A grid wider than three columns is transposed. With exactly three
                        ' columns, the user picks the column order the same way as in submodel 1.
                        If wOutJEnd > 2 Then Call Transpose()
                        If wOutJEnd = 2 Then
                            myOMlabRegForm.option10.Text = wOut(0, 1)
                            myOMlabRegForm.option11.Text = wOut(0, 2)
                            myOMlabRegForm.ShowDialog()
                            If myOMlabRegForm.option11.Checked Then
                                Call InterchangeCols(1, 2)
                            End If
                        End If
                    Case 3
                        Call Transpose()
                        Call insertColumn(1)
                        wOut(0, 1) = "Coefficients"
                End Select

            Case "PRO", "BAL"
                Dim bypDataCol(100) As String
                ' Scanning from the right means deleting a column does not move the columns that
                ' are still to be checked.
                For j = wOutJEnd To 0 Step -1
                    word2 = LCase(wOut(0, j))
                    If InStr(word2, "code") > 0 Or InStr(word2, "description") > 0 Then
                        numofprodcol = j
                        Call deleteColumn(j)
                    End If
                Next
                word2 = LCase(wOut(0, 1))
                com2 = wOutJEnd
                ' A "pred" column found at 1 is saved and the columns after it move one left. The
                ' saved column then goes to com2, which depends on submodel: 0 or 1 gives 2, 2
                ' gives 4, 3 gives 5, and any other keeps wOutJEnd.
                If InStr(word2, "pred") > 0 Then
                    For i = 0 To wOutIEnd
                        bypDataCol(i) = wOut(i, 1)
                    Next
                    If submodel = 1 Or submodel = 0 Then
                        com2 = 2
                        wOutJEnd = 2
                    ElseIf submodel = 2 Then
                        com2 = 4
                        wOutJEnd = 4
                    ElseIf submodel = 3 Then
                        com2 = 5
                        wOutJEnd = 5
                    End If
                    For j = 2 To com2
                        For i = 0 To wOutIEnd
                            wOut(i, j - 1) = wOut(i, j)
                        Next
                    Next
                    For i = 0 To wOutIEnd
                        wOut(i, com2) = bypDataCol(i)
                    Next
                End If
                If submodel = 3 Then
                    If InStr(wOut(0, 2), "Crash") = 0 Then
                        Call InterchangeCols(2, 3)
                    End If
                End If
                ' Blanks columns com2+1..10 in every row, so no leftover cells sit beyond the new
                ' layout.
                For i = 0 To wOutIEnd
                    For j = com2 + 1 To 10
                        wOut(i, j) = ""
                    Next
                Next
                word2 = LCase(wOut(0, wOutJEnd))
                com2 = wOutJEnd
                If InStr(word2, "pred") > 0 Then
                    For i = 1 To wOutIEnd
                        numofprodcol = 0
                        If LCase(wOut(i, wOutJEnd)) = "none" Then wOut(i, wOutJEnd) = ""
                        word2 = wOut(i, wOutJEnd)
                        ' Splits a comma list across columns from wOutJEnd. Example: "A,B,C"
                        ' writes "A", then "B,C" one column over, then "B" over that and "C" one
                        ' further; com2 grows to wOutJEnd + 2. A trailing comma stops after the
                        ' last item, and "none" becomes empty.
                        Do While InStr(word2, ",") > 0
                            index = InStr(word2, ",")
                            wOut(i, wOutJEnd + numofprodcol) = Left(word2, index - 1)
                            l = Len(word2)
                            noempty = l - index
                            If noempty <> 0 Then
                                word2 = Right(word2, l - index)
                            Else
                                Exit Do
                            End If
                            numofprodcol = numofprodcol + 1
                            If wOutJEnd + numofprodcol > com2 Then
                                com2 = wOutJEnd + numofprodcol
                            End If
                            wOut(i, wOutJEnd + numofprodcol) = word2
                        Loop
                    Next
                    ' The bound becomes the widest split across all rows.
                    wOutJEnd = com2
                End If
                If InStr(wOut(0, 1), "Nodes") > 0 Then
                    ' Each "Nodes" cell is split at its dash into columns 1 and 2. Example: "1-2"
                    ' has its dash at 2, giving "1" and "2".
                    Call insertColumn(1)
                    For i = 1 To wOutIEnd
                        word2 = wOut(i, 2)
                        l = Len(word2)
                        index = InStr(word2, "-")
                        wOut(i, 1) = Left(word2, index - 1)
                        wOut(i, 2) = Right(word2, l - index)
                    Next i
                End If

            Case "PRD" 'In productivity there is an extra column that can be used to convert inputs to dollars
                ' If the last column is a cost column, it takes the place of the new "$/input"
                ' column, which is swapped to the end and then cut off by the bound.
                Call insertColumn(1)
                wOut(0, 1) = "$/input (optional)"
                If InStr(LCase(wOut(0, wOutJEnd)), "cost") > 0 Then
                    Call InterchangeCols(1, wOutJEnd)
                    wOutJEnd = wOutJEnd - 1
                End If


        End Select

        '**** In case there is a problem with the data format discard column names because
        '     they are going to be input in the first row
        Select Case yext
            Case "LOC"
                If submodel = 2 Or submodel = 3 Then checkColHeaders = True
            Case "QUA"
                If submodel >= 4 Then checkColHeaders = True
            Case "INV"
                If submodel = 6 Then checkColHeaders = True
                If submodel = 5 Then checkColHeaders = True
                If submodel = 8 Then checkColHeaders = True
            Case "JOB"
                If submodel = 1 Then checkColHeaders = True
            Case "PRO", "BAL", "WOR", "SIM", "LAY"
                checkColHeaders = True
        End Select

        '**** Call to the sub that paste values into the problems
        ioriginalData = False
        If pasteType = 0 Then
            Call pasteValues()
        End If

        '**** Identifies as having no data the problem regardless whether notation
        '     is made
        iStartEdit = True
        dataform.Problem.Refresh()


    End Sub
    ''' <summary>
    ''' Copies wOut into the problem after a size check. Any runtime error jumps to the handler's
    ''' message; anything already written by then stays written.
    ''' </summary>
    Public Sub pasteValues()
        Dim errortext2 As String
        On Error GoTo errorhandler
        Dim rowerrors As Boolean = True
        Dim colerrors As Boolean = True
        Dim errortext1 As String
        Dim errordialog
        Dim iextra As Integer = 0
        Dim jextra As Integer = 0
        ' iextra and jextra shift the expected row and column counts. For example, DEC submodel 1
        ' expects one extra row for probabilities, and several INV submodels expect 5 or 6 fewer
        ' rows, matching the row offsets used below.
        Select Case yext
            Case "BAL", "PRO", "AGG", "MAT", "LOT", "JOB", "LAY"
                colerrors = False
            Case "DEC"
                If submodel = 1 Then
                    iextra = 1
                End If
            Case "FOR"
                If submodel = 1 Then
                    colerrors = False
                ElseIf submodel = 2 Then
                    jextra = 1
                End If
            Case "INV"
                If submodel = 10 Then
                    iextra = -5
                    jextra = -1
                ElseIf submodel = 5 Then
                    iextra = -5
                ElseIf submodel = 8 Then
                    iextra = -6
                End If
            Case "ASS"
                iextra = -1
                jextra = -1
            Case "SIM"
                If method = 4 Then 'markov chains
                    iextra = value1 + 1
                End If
        End Select

        Dim errortext4 As String = ""
        If rowerrors Then
            If wOutIEnd > nrows + iextra Then
                errortext1 = "It seems as though you have not created enough rows in your POM for Windows model for this MyLab problem."
            ElseIf wOutIEnd < nrows + iextra And (yext <> "LAY" Or nrows <> wOutIEnd * 2 + 2) Then
                If yext <> "TRA" Then
                    errortext1 = "It seems as though you have created too many rows in your POM for Windows model for this MyLab problem."
                Else
                    errortext1 = "It seems as though the demands are not part of the table you are copying from MyLab. If they are then it seems as though you have too many rows."
                End If
            End If
        End If
        If colerrors Then
            If wOutJEnd > ncols + jextra Then
                errortext2 = "It seems as though you have not created enough columns in your POM for Windows model for this MyLab problem."
            ElseIf wOutJEnd < ncols + jextra Then
                If yext <> "TRA" Then
                    errortext2 = "It seems as though you have created too many columns in your POM for Windows model for this MyLab problem."
                Else
                    errortext2 = "It seems as though the supplies are not part of the table you are copying from MyLab. If they are then it seems as though you have too many rows."
                End If
            End If
        End If
        Dim error1 As String
        If errortext1 <> "" Or errortext2 <> "" Then
            Select Case yext
                Case "PRD"
                    If errortext2 <> "" Then
                        errortext4 = "Note that in productivity there is an extra column that can be used to convert inputs to dollars.        "
                    End If
            End Select
            ' An empty message part only leaves a blank line. The full message is shown through
            ' errors, and pasting still goes on.
            error1 = errortext1 & vbCrLf & errortext2 & vbCrLf & errortext4 & vbCrLf & vbCrLf & "Be sure to check your data in POM for Windows prior to solving the problem."
            errordialog = errors(100, error1)
        End If

        ' f is re-created empty, so text values from an earlier paste do not remain.
        ReDim f(100, 20)
        ' For PRO, headings go straight into fixed grid columns: column 6 for submodel 1, and
        ' columns 3..5 for submodel 2.
        If yext = "PRO" Then
            If submodel = 1 Then
                If submodel = 1 Then
                    If minmaxtog = 1 Then
                        dataform.Problem.Columns(6).Name = wOut(0, 1)
                    Else
                        dataform.Problem.Columns(6).Name = wOut(0, 3)
                    End If
                End If

            ElseIf submodel = 2 Then
                For j = 3 To 5
                    dataform.Problem.Columns(j).Name = wOut(0, j - 2)
                Next
            End If
        Else
            For j = 0 To wOutJEnd
                If checkColHeaders = False Then
                    ycname(j) = wOut(0, j)
                Else
                    ' For LAY, the names come from column 0 below the table, starting at row ncols
                    ' + 1 + i. Example: ncols 3 gives rows 5, 6 and so on.
                    If yext = "LAY" Then
                        If nrows = wOutIEnd Then
                            For i = 1 To nrows
                                ycname(i) = wOut(ncols - 1 + 2 + i, 0)
                            Next
                        End If
                    Else
                        If yext = "INV" And submodel = 5 Then GoTo there
                        If yext <> "BAL" Then
                            dataform.Problem.Columns(j).Name = wOut(0, j)
                        End If
                    End If
                End If
there:       Next
        End If
        For i = 1 To wOutIEnd
            ' INV submodel 5 keeps no row names, and submodel 10 gets none here, since its names
            ' go into the data columns below.
            If yext = "INV" And submodel = 5 Then GoTo there1
            If yext <> "INV" Or submodel <> 10 Then
                yrname(i) = wOut(i, 0)
            End If
there1:
            Select Case yext
                Case "PRO"
                    jTime = 6
                    Select Case submodel
                        Case 1
                            If minmaxtog = 1 Then
                                ' Only the first column goes through hwCSng; columns 2..8 are
                                ' copied into f as text.
                                a(i, jTime) = hwCSng(wOut(i, 1))
                                For j = 1 To 7
                                    f(i, j) = wOut(i, j + 1)
                                Next
                            Else
                                a(i, 1) = wOut(i, 1)
                                a(i, 2) = wOut(i, 2)
                                a(i, 6) = wOut(i, 3)
                            End If
                        Case 2
                            a(i, 3) = wOut(i, 1)
                            a(i, 4) = wOut(i, 2)
                            a(i, 5) = wOut(i, 3)
                            For j = 1 To 7
                                f(i, j) = wOut(i, j + 3)
                            Next
                        Case 3
                            If InStr(wOut(0, 1), "Normal") > 0 Then a(i, 6) = hwCSng(wOut(i, 1))
                            If InStr(wOut(0, 2), "Crash") > 0 Then a(i, 7) = wOut(i, 2)
                            If InStr(wOut(0, 3), "Normal") > 0 Then a(i, 8) = wOut(i, 3)
                            If InStr(wOut(0, 4), "Crash") > 0 Then a(i, 9) = wOut(i, 4)
                            For j = 1 To 7
                                f(i, j) = wOut(i, j + 4)
                            Next
                        Case 5, 6
                            icolsd = 7
                            a(i, jTime) = hwCSng(wOut(i, 1))
                            a(i, icolsd) = hwCSng(wOut(i, 2))
                            For j = 1 To 7
                                f(i, j) = wOut(i, j + 2)
                            Next
                    End Select
                Case "INV"
                    If submodel = 10 Then
                        ' The +5 and +6 row offsets match the iextra values of -5 and -6 used in
                        ' the size check.
                        a(i + 5, 1) = wOut(i, 0)
                        a(i + 5, 2) = wOut(i, 1)
                    ElseIf submodel = 5 Then
                        For j = 1 To 3
                            a(i + 5, j) = wOut(i, j)
                        Next
                    ElseIf submodel = 8 Then
                        For j = 1 To wOutJEnd
                            a(i + 6, j) = wOut(i, j)
                        Next
                    Else

                        yrname(i) = wOut(i, 0)
                        For j = 1 To 2
                            a(i, j) = hwCSng(wOut(i, j))
                        Next
                    End If
                Case "DEC"
                    If submodel = 1 Then
                        ' Row 1 is the probability row placed there by myomlabPaste, so i - 1
                        ' stores it at index 0 and the data rows from index 1.
                        yrname(i - 1) = wOut(i, 0)
                        For j = 1 To wOutJEnd
                            a(i - 1, j) = hwCSng(wOut(i, j))
                        Next
                    Else
                        For j = 1 To wOutJEnd
                            a(i, j) = hwCSng(wOut(i, j))
                        Next
                    End If
                Case Else
                    For j = 1 To wOutJEnd
                        a(i, j) = hwCSng(wOut(i, j))
                        ' When column 2 is "Number of Patients", its value also replaces column 1
                        ' for the row.
                        If yext = "FOR" And submodel = 1 And method = 5 And wOutJEnd = 2 And wOut(0, 2) = "Number of Patients" Then
                            a(i, 1) = hwCSng(wOut(i, 2))
                        End If

                    Next
                    ' For BAL, columns 2..8 are also copied as text into f for each row.
                    If yext = "BAL" Then
                        For j = 1 To 7
                            f(i, j) = wOut(i, j + 1)
                        Next
                    End If
            End Select
        Next
        ' Stops here so that a successful paste does not fall into the error message.
        Exit Sub

errorhandler:
        MsgBox("An error has occurred when trying to paste the data. Please check that you have the right model and submodel and the right row and column dimensions for the model.")
    End Sub

End Module
