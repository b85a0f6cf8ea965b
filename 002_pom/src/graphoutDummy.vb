''' <summary>
''' When activated, it maximizes graphout, hides itself, then calls graphout.graphsetup, so it
''' serves only to launch that form.
''' </summary>
Public Class graphoutDummy

    Private Sub graphoutDummy_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        graphout.WindowState = FormWindowState.Maximized
        Me.Hide()
        graphout.graphsetup()
    End Sub

    ''' <summary>
    ''' Nothing happens on load.
    ''' </summary>
    Private Sub graphoutDummy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
