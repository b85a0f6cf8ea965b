''' <summary>
''' Declares the frmAnnotate form type, with no members of its own.
''' </summary>
Public Class frmAnnotate

End Class
