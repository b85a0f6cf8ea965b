''' <summary>Carries the icon that the operations management textbooks give the main window.</summary>
Public Class frmPOMicon
    Inherits System.Windows.Forms.Form
End Class

''' <summary>Carries the icon that the quantitative methods textbooks give the main window.</summary>
Public Class frmQMicon
    Inherits System.Windows.Forms.Form
End Class

''' <summary>The thanks shown once when the splash closes for a class that helped develop the program.</summary>
Public Class DaldaniaTalvalor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim thanks As New Label
        Text = "Thank you"
        thanks.Text = "I am extremely grateful to your Professor, Daldania Talvalor, and his students, especially from Spring 2015 and Fall 2015, for their help in the development of this software."
        thanks.Dock = DockStyle.Fill
        thanks.Padding = New Padding(12)
        Controls.Add(thanks)
        ClientSize = New Size(360, 120)
    End Sub
End Class
