''' <summary>TOOLS, Calendar: a month calendar shown inside the main window.</summary>
Public Class calendar
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim month As New MonthCalendar
        Text = "Calendar"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Controls.Add(month)
        ClientSize = month.Size
    End Sub
End Class
