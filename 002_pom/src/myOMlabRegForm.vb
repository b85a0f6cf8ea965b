''' <summary>
''' Form whose Button1 click hides it without closing it, so the form instance and its state are
''' kept.
''' </summary>
Public Class myOMlabRegForm

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Me.Hide()
    End Sub

End Class
