''' <summary>Small helpers for paths and values.</summary>
Module myUtilities
    ''' <summary>The folder with its trailing separator.</summary>
    Public Function pathname(ByVal folder As String) As String
        If folder.EndsWith("\") Or folder.EndsWith("/") Then Return folder
        Return folder & IO.Path.DirectorySeparatorChar
    End Function

    Public Sub SWAP(Of T)(ByRef x As T, ByRef y As T)
        Dim keep As T = x
        x = y
        y = keep
    End Sub
End Module

''' <summary>Matrix routines over whole arrays from index 0; each returns 0 when it succeeds.</summary>
Module myUtilities2
    ''' <summary>product = x * y; 1 when the sizes do not fit.</summary>
    Public Function MatMults(ByVal x(,) As Double, ByVal y(,) As Double, ByVal product(,) As Double) As Integer
        Dim n As Integer = UBound(x, 2)
        If UBound(y, 1) <> n Or UBound(product, 1) < UBound(x, 1) Or UBound(product, 2) < UBound(y, 2) Then Return 1
        For i As Integer = 0 To UBound(x, 1)
            For j As Integer = 0 To UBound(y, 2)
                Dim sum As Double = 0
                For k As Integer = 0 To n
                    sum += x(i, k) * y(k, j)
                Next
                product(i, j) = sum
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Inverts the square matrix m in place by Gauss-Jordan elimination; 1 when it is singular.
    ''' An index whose row and column are all zero (an unused index 0) is left out and stays zero.
    ''' </summary>
    Public Function MatInvS(ByVal m(,) As Double) As Integer
        Dim n As Integer = UBound(m, 1)
        If UBound(m, 2) <> n Then Return 1
        Dim used As New List(Of Integer)
        For i As Integer = 0 To n
            For j As Integer = 0 To n
                If m(i, j) <> 0 Or m(j, i) <> 0 Then used.Add(i) : Exit For
            Next
        Next
        Dim size As Integer = used.Count
        Dim w(size - 1, 2 * size - 1) As Double
        For i As Integer = 0 To size - 1
            For j As Integer = 0 To size - 1
                w(i, j) = m(used(i), used(j))
            Next
            w(i, size + i) = 1
        Next
        For col As Integer = 0 To size - 1
            Dim pivot As Integer = col
            For r As Integer = col + 1 To size - 1
                If Math.Abs(w(r, col)) > Math.Abs(w(pivot, col)) Then pivot = r
            Next
            If Math.Abs(w(pivot, col)) < 0.0000000001 Then Return 1
            For j As Integer = 0 To 2 * size - 1
                Dim keep As Double = w(col, j) : w(col, j) = w(pivot, j) : w(pivot, j) = keep
            Next
            Dim p As Double = w(col, col)
            For j As Integer = 0 To 2 * size - 1
                w(col, j) /= p
            Next
            For r As Integer = 0 To size - 1
                If r <> col And w(r, col) <> 0 Then
                    Dim factor As Double = w(r, col)
                    For j As Integer = 0 To 2 * size - 1
                        w(r, j) -= factor * w(col, j)
                    Next
                End If
            Next
        Next
        For i As Integer = 0 To size - 1
            For j As Integer = 0 To size - 1
                m(used(i), used(j)) = w(i, size + j)
            Next
        Next
        Return 0
    End Function
End Module
