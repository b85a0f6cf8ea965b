''' <summary>
''' Opens the first chapter 4 example from the textbook examples form and checks that a forecasting
''' problem with its title was loaded. It then solves the problem without messages and checks the
''' forecast and error shown.
''' </summary>
Public Class ExamplesTests
    <Fact>
    Sub ChapterExampleOpensFromTheProgramFolderAndSolves()
        Ui.Run(Sub()
                   Dim examples = pom.My.MyProject.Forms.frmTextExamples
                   Dim count As Integer
                   examples.createListByChapter("CH 4", "CH 4: Forecasting", count)
                   examples.ExamplesList.SelectedIndex = 0   ' Example 1: moving average
                   examples.Button1.PerformClick()
                   Assert.Equal("FOR", yext)
                   Assert.Equal("Example 1: Donna's Garden Supply - Moving Average", yptitle)
                   Solve()
                   Assert.Empty(Messages)
                   ' Demands 10, 12, 13, 15, 16, 18 with a 2-period moving average: next (16 + 18) / 2,
                   ' errors 2, 2.5, 2, 2.5.
                   Assert.Equal("17", Shown("next period", 1))
                   ' MAD is the mean of the four errors: 9 / 4 = 2.25.
                   Assert.Equal("2.25", Shown("MAD", 1))
               End Sub)
    End Sub
End Class
