Partial Public Class results
    Inherits System.Windows.Forms.Form

    ' the grid cell that was current when solving started, selected again on returning to edit
    Dim bk, ba As Integer
    ' the last row and column names before the transportation solver adds a dummy
    Dim bm, bn As String
    Dim timeunit As Integer
    Dim currentItem As Integer
    Public zoomD As Double
End Class
