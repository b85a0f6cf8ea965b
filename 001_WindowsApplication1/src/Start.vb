Imports Microsoft.Office.Interop

''' <summary>
''' The converter's start. The main program (results.HandleFileCommands.vb) passes
''' "tempfile$target": the problem it wrote with ioWrite and the name of the problem's file. The
''' workbook is saved under that name with the extension .xlsx, so the problem's own file is not
''' overwritten.
''' </summary>
Module Start
    Sub Main()
        Dim arg As String = String.Join(" ", Environment.GetCommandLineArgs().Skip(1))
        Dim p As Integer = InStr(arg, "$")
        fileIn = leftx(arg, p - 1)
        fileOut = IO.Path.ChangeExtension(Mid(arg, p + 1), ".xlsx")
        If Not ioRead(fileIn) Then
            MsgBox("The problem file " & fileIn & " could not be read, so nothing was converted.")
            Exit Sub
        End If
        setcolors()
        xlApp = New Excel.Application
        xlBook = xlApp.Workbooks.Add()
        xlSheet = xlBook.ActiveSheet
        Select Case yext
            Case "INV"
                init_inventory()
            Case "WAI"
                If submodel = 8 Then queue_model8()
                If submodel = 9 Then queue_model9()
            Case Else
                Exit Sub
        End Select
        Try
            xlBook.SaveAs(fileOut)
        Catch
            MsgBox("The Excel file " & fileOut & " could not be written.")
        End Try
    End Sub
End Module
