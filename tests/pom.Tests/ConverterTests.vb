''' <summary>File > Save as Excel File: the main window writes the problem and starts convtoExcel.exe.</summary>
Public Class ConverterTests
    ''' <summary>
    ''' Any old sheet is deleted first, so the wait below can only end on a file written by this
    ''' save rather than one left from an earlier run.
    ''' </summary>
    Private Function SaveAsExcel(problemFile As String) As String()
        Dim sheet = IO.Path.ChangeExtension(problemFile, ".xlsx")
        IO.File.Delete(sheet)
        fName = problemFile
        pom.My.MyProject.Forms.results.EXCELTSM.PerformClick()
        Dim waited = Stopwatch.StartNew()
        ' AndAlso binds tighter than Or, so the loop ends once the sheet exists with some content,
        ' or after 60 seconds; on a timeout with no file, ReadAllLines below throws.
        Do Until IO.File.Exists(sheet) AndAlso New IO.FileInfo(sheet).Length > 0 Or waited.Elapsed.TotalSeconds > 60
            Threading.Thread.Sleep(200)
        Loop
        ' A file that is not empty may still be in the middle of being written, so the extra half
        ' second lets the writer finish before the lines are read.
        Threading.Thread.Sleep(500)
        Return IO.File.ReadAllLines(sheet)
    End Function

    <Fact>
    Sub EoqProblemBecomesASheetWithItsDataAndFormulas()
        Ui.Run(Sub()
                   NewProblem("Inventory", "Economic Order Quantity (EOQ) Model", 0)
                   Enter({1000}, {10}, {0.5}, {5})
                   Dim cells = SaveAsExcel(IO.Path.Combine(IO.Path.GetTempPath(), "eoq.inv"))
                   Assert.Contains("B5" & vbTab & "1000", cells)
                   Assert.Contains("B7" & vbTab & "0.5", cells)
                   Assert.Contains("E5" & vbTab & "=SQRT(2*B5*B6/B7)", cells)
               End Sub)
    End Sub

    <Fact>
    Sub FinitePopulationQueueBecomesASheetWithItsResults()
        Ui.Run(Sub()
                   NewProblem("Waiting Lines", "M/M/1 with a Finite Population", 0)
                   Enter({Nothing}, {0.05}, {0.5}, {1}, {5})
                   Dim cells = SaveAsExcel(IO.Path.Combine(IO.Path.GetTempPath(), "finite.wai"))
                   Assert.Contains("B6" & vbTab & "0.05", cells)
                   ' StartsWith is used because the computed results carry more digits than the
                   ' four decimals checked.
                   Assert.Contains(cells, Function(c) c.StartsWith("E7" & vbTab & "0.2034"))   ' Lq
                   Assert.Contains(cells, Function(c) c.StartsWith("E11" & vbTab & "0.5639"))  ' P0
               End Sub)
    End Sub
End Class
