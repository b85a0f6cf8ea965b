' Finds, for each open row and each open column of the cost matrix a, the best and second-best
' cost, meaning the smallest two when mult is 1 and the largest two when mult is -1. Rows and
' columns whose xick or xjck flag is nonzero are skipped. The results go to the shared arrays
' r1/r2 and c1/c2, which must be sized to at least m and n before either routine runs.
' transUnScale copies aTemp back into a when transDec is positive.
Imports System.Math
Partial Module solvePOM
    Dim transDec, aTemp As Object
    ''' <summary>
    ''' Index 0 is unused, since every loop here starts at 1.
    ''' </summary>
    Dim xick(), xjck(), r2(), r1(), c2(), c1() As Object

#Region "vTrimBound"
    ''' <summary>
    ''' Column pass, in which only cells whose row flag is 0 count.
    ''' </summary>
    Public Sub transVcol(ByVal m, ByVal n)
        Dim i, j As Integer
        Select Case mult
            Case 1
                For j = 1 To n
                    ' The sentinels stay in place for a closed column. They also stay in c2 when
                    ' only one row is open.
                    c1(j) = 1.0E+30
                    c2(j) = 1.0E+30
                    If xjck(j) = 0 Then
                        For i = 1 To m
                            If xick(i) = 0 Then
                                ' For example, the values 5, 3 and 8 give c1=5 then c1=3 with
                                ' c2=5, and 8 changes nothing. A tie with c1 falls to the Else
                                ' branch, so c2 becomes equal to c1.
                                If a(i, j) < c1(j) Then
                                    c2(j) = c1(j)
                                    c1(j) = a(i, j)
                                Else
                                    If a(i, j) < c2(j) Then c2(j) = a(i, j)
                                End If
                            End If
                        Next i
                    End If
                Next j
            ' The mirror case uses negative sentinels and keeps the two largest values.
            Case -1
                For j = 1 To n
                    c1(j) = -1.0E+30
                    c2(j) = -1.0E+30
                    If xjck(j) = 0 Then
                        For i = 1 To m
                            If xick(i) = 0 Then
                                If a(i, j) > c1(j) Then
                                    c2(j) = c1(j)
                                    c1(j) = a(i, j)
                                Else
                                    If a(i, j) > c2(j) Then c2(j) = a(i, j)
                                End If
                            End If
                        Next i
                    End If
                Next j
        End Select

    End Sub
    ''' <summary>
    ''' Row pass, the same as transVcol with the roles of i and j swapped.
    ''' </summary>
    Public Sub transVrow(ByVal m, ByVal n)
        Dim i, j As Integer
        Select Case mult
            Case 1
                For i = 1 To m
                    r1(i) = 1.0E+30
                    r2(i) = 1.0E+30
                    If xick(i) = 0 Then
                        For j = 1 To n
                            If xjck(j) = 0 Then
                                If a(i, j) < r1(i) Then
                                    r2(i) = r1(i)
                                    r1(i) = a(i, j)
                                Else
                                    If a(i, j) < r2(i) Then r2(i) = a(i, j)
                                End If
                            End If
                        Next j
                    End If
                Next i
            Case -1
                For i = 1 To m
                    r1(i) = -1.0E+30
                    r2(i) = -1.0E+30
                    If xick(i) = 0 Then
                        For j = 1 To n
                            If xjck(j) = 0 Then
                                If a(i, j) > r1(i) Then
                                    r2(i) = r1(i)
                                    r1(i) = a(i, j)
                                Else
                                    If a(i, j) > r2(i) Then r2(i) = a(i, j)
                                End If
                            End If
                        Next j
                    End If
                Next i
        End Select

    End Sub
#End Region

#Region "transUnScale"
    Private Sub transUnScale()
        Dim i, j As Object
        ' Runs only when transDec is positive, so a is left as it is otherwise.
        If transDec > 0 Then
            ' Copies indices 1 to nrows-1 and 1 to ncols-1, so the last row and column are not
            ' restored.
            For i = 1 To nrows - 1
                For j = 1 To ncols - 1
                    a(i, j) = aTemp(i, j)
                Next j
            Next i
        End If
    End Sub
#End Region
End Module
