''' <summary>
''' Drives the main window as a user would: each test runs on the forms' thread through Ui.Run,
''' picks a module with NewProblem, types data with Enter, clicks Solve, then reads output1's text
''' by row label and column through Shown. The expected strings are the grid's formatted text, so
''' ".3333" has no leading zero and "2.582" no trailing one.
''' </summary>
Public Class ModulesDTests
    <Fact>
    Sub ProductivityIsOutputOverInputAndTheMultifactorWeighsInputsByCost()
        Ui.Run(Sub()
                   NewProblem("Productivity", "", 2, 2)
                   ' Nothing leaves grid column 1 untouched, so 100 and 120 land in columns 2 and
                   ' 3.
                   Enter({Nothing, 100, 120}, {10, 20, 20}, {2, 50, 40})
                   Solve()
                   Assert.Equal("5", Shown("Input/Factor 1", 4))        ' 100 / 20
                   Assert.Equal("6", Shown("Input/Factor 1", 5))        ' 120 / 20
                   ' (6 - 5) / 5 = .2, the change between the two productivities.
                   Assert.Equal("20%", Shown("Input/Factor 1", 6))
                   Assert.Equal(".3333", Shown("Multifactor", 4))       ' 100 / (10·20 + 2·50)
                   Assert.Equal(".4286", Shown("Multifactor", 5))       ' 120 / (10·20 + 2·40)
               End Sub)
    End Sub

    <Fact>
    Sub DataAnalysisGivesMeanMedianAndBothVariances()
        Ui.Run(Sub()
                   NewProblem("Statistics", "Data Analysis: Mean, Variance, etc.", 4)
                   Enter({2}, {4}, {6}, {8})
                   Solve()
                   Assert.Equal("5", Shown("Mean", 1))
                   Assert.Equal("5", Shown("Median", 1))
                   Assert.Equal("5", Shown("Population variance", 1))          ' (9 + 1 + 1 + 9) / 4
                   ' The square root of 5.
                   Assert.Equal("2.2361", Shown("Population standard deviation", 1))
                   Assert.Equal("6.6667", Shown("Sample variance", 1))         ' 20 / 3
                   ' The square root of 6.6667, or 2.5820 with its trailing zero dropped.
                   Assert.Equal("2.582", Shown("Sample standard deviation", 1))
               End Sub)
    End Sub

    <Fact>
    Sub NormalDistributionGivesTailProbabilitiesAndTheCutoff()
        Ui.Run(Sub()
                   ' One-tailed cutoff with .025 to its right: z = 1.96.
                   NewProblem("Statistics", "Normal Distribution", 0, options:=Sub(c) c.option11.Checked = True)
                   pom.My.MyProject.Forms.results.optscale0.Checked = True   ' One-tailed
                   ' Mean 0, standard deviation 1, and a tail area of .025.
                   Enter({0}, {1}, {0.025})
                   Solve()
                   Assert.Equal("1.96", Shown("Cutoff", 1))
               End Sub)
        Ui.Run(Sub()
                   ' One cutoff above the mean: P(X > 1.96) = 1 - .975, shown as a percent.
                   NewProblem("Statistics", "Normal Distribution", 0, options:=Sub(c) c.option12.Checked = True)
                   pom.My.MyProject.Forms.results.optscale0.Checked = True
                   Enter({0}, {1}, {1.96})
                   Solve()
                   ' 1 - .975 = .025, shown as 2.5%.
                   Assert.Equal("2.5%", Shown("Probability to the right of the cutoff", 1))
               End Sub)
    End Sub
End Class
