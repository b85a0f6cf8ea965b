' Turns a table of values and frequencies into a probability distribution, then simulates draws
' from it and tabulates the results. Rows 1 to nrows of the shared array a hold the value in
' column 1 and the frequency in column 2. Columns 3 to 5 get probability, cumulative probability
' and value times probability, with totals in row nrows + 1. Each draw comes from Rnd, from a
' number grid read from a file, or from values stored below the totals row, and lands in the first
' category whose cumulative probability reaches it. Counts, shares and the average then go to the
' output grid.
Partial Module solvePOM
    Public Sub slvsimout()
        Dim x As Single
        Dim rndx As Object
        Dim aTextFile As String
        Dim m As Integer
        Dim i As Integer
        Dim rndm As Integer
        Dim rndn As Integer
        Dim idm As Integer
        Dim idn As Integer
        Dim filem As Integer
        Dim filen As Integer
        Dim k As Integer
        Dim simgrid As Integer
        Dim nn As Integer
        Dim mm As Integer
        Dim totl As Single
        Dim totp As Single
        Dim cum As Single
        Dim fexist As Boolean
        Dim tmpstr As String
        Dim ssngrid(,) As Integer
        Dim dsp As DataGridView
        dsp = output1.Problem
        ' mm and nn fix the wrap points of the grid walks below at 10, whatever size the file
        ' gives.
        mm = 10
        nn = 10
        ReDim ssngrid(mm, nn)
        ycname(3) = "Probability"
        totl = 0.0
        ' Example: values 1, 2, 3 with frequencies 2, 3, 5 give a total of 10, probabilities .2,
        ' .3, .5, cumulative .2, .5, 1.0 and an expected value of .2 + .6 + 1.5 = 2.3.
        For m = 1 To nrows
            totl = totl + a(m, 2)
        Next m
        a(nrows + 1, 2) = totl
        totp = 0.0
        For m = 1 To nrows
            a(m, 3) = a(m, 2) / totl
            totp = totp + a(m, 3)
        Next m
        a(nrows + 1, 3) = totp
        k = 4
        ycname(k) = "Cumulative Probability"
        cum = 0.0#
        ' Draws are matched against this column later, so its last entry is the full total of
        ' column 3.
        For m = 1 To nrows
            cum = cum + a(m, k - 1)
            a(m, k) = cum
        Next m
        'value*probability
        k = 5
        ycname(k) = "Value * Frequency"
        totl = 0.0
        For m = 1 To nrows
            a(m, k) = a(m, 3) * a(m, 1)
            totl = totl + a(m, k)
        Next m
        a(nrows + 1, k) = totl
        ReDim rnds(value1)
        ReDim icats(value1)
        'initialize random observation array columns
        For m = 1 To nrows
            a(m, 6) = 0.0
            a(m, 7) = 0.0
        Next m
        ycname(6) = "Occurrences"
        ycname(7) = "Percentage"
        ycname(8) = "Occurences * Value"
        ' A negative argument reseeds Rnd with value2, so a given value2 repeats the same draws.
        x = Rnd(-value2)
        If method = 2 Or method = 3 Then
            Dim splitline As String()
            aTextFile = pathname(Application.StartupPath)
            If Render = True Then aTextFile = aTextFile + "random.hzr"
            If Taylor = True Then aTextFile = aTextFile + "random.rsl"

            On Error GoTo errhand2
            If fexist = False Then
                On Error GoTo ErrorHandler
                GoTo L1
ErrorHandler:   MsgBox("Bad or missing file, " & aTextFile + " with values for computing control charts")
                MsgBox(m)
                Exit Sub
L1:
                ' The file holds a title line, a line with the row and column counts, then one
                ' space-separated line per row; cells are stored as integers from index 1.
                Using myreader As New Microsoft.VisualBasic.FileIO.TextFieldParser(aTextFile)
                    myreader.TextFieldType = FileIO.FieldType.Delimited
                    myreader.SetDelimiters(" ")
                    ' read title line
                    splitline = myreader.ReadFields()
                    ' read number of rows and columns
                    splitline = myreader.ReadFields()
                    filem = splitline(0)
                    filen = splitline(1)
                    ReDim ssngrid(filem, filen)
                    For m = 1 To filem
                        splitline = myreader.ReadFields()
                        For simgrid = 1 To filen
                            ssngrid(m, simgrid) = splitline(simgrid - 1)
                        Next simgrid
                    Next m
                End Using
                On Error GoTo 0
            End If
        End If
        ' Method 2 reads row value2 left to right, wrapping to the next row after 10 columns and
        ' back to row 1 after row 10; method 3 reads column value2 top to bottom the same way.
        ' With value2 = 3, method 2 reads (3,1), (3,2) ... (3,10), then (4,1).
        rndn = value2
        idn = value2
        For i = 1 To value1
            If method = 1 Then
                x = Rnd(-x)
                rndx = x
            ElseIf method = 2 Then
                rndm = rndm + 1
                If rndm > nn Then
                    rndm = 1
                    rndn = rndn + 1
                    If rndn > mm Then
                        rndn = 1
                    End If
                End If
                x = ssngrid(rndn, rndm)
                ' A zero cell counts as 100, so a cell of 35 gives a draw of .35 and a cell of 0
                ' gives 1.
                If x = 0.0 Then
                    x = 100
                End If
                rndx = x / 100
            ElseIf method = 3 Then
                idm = idm + 1
                If idm > mm Then
                    idm = 1
                    idn = idn + 1
                    If idn > nn Then
                        idn = 1
                    End If
                End If
                x = ssngrid(idm, idn)

                If x = 0.0 Then
                    x = 100
                End If
                rndx = x / 100
            ElseIf method = 4 Then
                ' Method 4 takes its draws, as percentages, from column 1 of the rows after the
                ' totals row, one row per draw.
                rndx = a(nrows + 1 + i, 1) / 100
            End If
            'determine category from random generated observation
            For m = 1 To nrows
                ' Picks the first category whose cumulative value reaches the draw. If none does,
                ' the loop ends with m = nrows + 1, so the draw is counted in the totals row. Both
                ' are rounded to 6 places: the sums carry rounding error (.35 as .3499999940).
                If Math.Round(rndx, 6) <= Math.Round(a(m, 4), 6) Then Exit For
            Next m
            rnds(i) = rndx
            icats(i) = m
            'increment observation count for category
            a(m, 6) = a(m, 6) + 1
        Next i
        'sum the observation count into totals for display purposes
        a(nrows + 1, 6) = 0.0
        For m = 1 To nrows
            a(nrows + 1, 6) = a(nrows + 1, 6) + a(m, 6)
        Next m
        a(nrows + 1, 7) = 0.0
        a(nrows + 1, 8) = 0.0
        For m = 1 To nrows
            a(m, 7) = a(m, 6) / a(nrows + 1, 6)
            a(nrows + 1, 7) = a(nrows + 1, 7) + a(m, 7)
            a(m, 8) = a(m, 6) * a(m, 1)
            a(nrows + 1, 8) = a(nrows + 1, 8) + a(m, 8)
            ' After the last pass this row holds total occurrences times value over total
            ' occurrences, the simulated average; counts of 2, 3, 5 on values 1, 2, 3 give 23 / 10
            ' = 2.3.
            a(nrows + 2, 8) = a(nrows + 1, 8) / a(nrows + 1, 6)
        Next m
        ' One row per category plus the total and average rows; column 0 names the row and columns
        ' 1 to 8 mirror a.
        ssCreate(dsp, nrows + 2, 9)
        ssSetGridSizes(dsp, 1.0!, 0.0!, 0)
        ssAllowInput(dsp, 0)
        'columns
        For k = 0 To 8
            dsp.Columns(k).Name = ycname(k)
            If k > 2 Then
                ssColumnforeColor(dsp, k, solClranswer)
            End If
        Next k
        For i = 0 To dsp.RowCount - 1
            m = i + 1
            dsp(0, i).Value = yrname(m)
            Select Case m
                Case Is <= nrows
                    For k = 1 To 8
                        dsp(k, i).Value = hFrmt(a(m, k))
                    Next k
                    'Total row
                Case Is = nrows + 1
                    ssRowCellForeColor(dsp, i, 0, solClranswer)
                    dsp(0, i).Value = "Total"
                    For k = 2 To 8
                        dsp(k, i).Value = hFrmt(a(m, k))
                    Next k
                    ' Column 4 has no total, so its cell labels the column 5 total as the expected
                    ' value.
                    dsp(4, i).Value = "Expected"
                'Average (yrname(nrows + 2) names method 4's first random number)
                Case Is = nrows + 2
                    dsp(0, i).Value = ""
                    dsp(7, i).Value = "Average"
                    dsp(8, i).Value = hFrmt(a(m, 8))
            End Select
        Next i
        Exit Sub
errhand2:
        ' Reached only through the errhand2 handler; the normal path leaves at Exit Sub above.
        tmpstr = "Can not find the file " + aTextFile + " in the path " + filelocdefault
        MsgBox(tmpstr)
        Application.DoEvents()
        cancel_was_pushed = True
    End Sub
End Module
