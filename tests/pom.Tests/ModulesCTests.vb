''' <summary>
''' Checks the waiting-line, project-management, network, quality-control, reliability, simulation,
''' work-measurement and forecasting modules against hand-worked answers. Each test runs inside
''' Ui.Run and follows one order: NewProblem picks a module and a size, Enter fills the data rows,
''' any result-screen options are set through Main, Solve runs, and the assertions read cells by row
''' label with Shown or Beside. Results are compared as formatted strings, so leading zeros are
''' dropped, as in ".67". Tests that change shared globals such as booknumber or resultsOptscale put
''' them back in a Finally block so later tests start from the defaults.
''' </summary>
Public Class ModulesCTests
    ''' <summary>
    ''' Returns the default results form instance from My.Forms, so tests can set its scroll bars,
    ''' combo box and option buttons before Solve reads them.
    ''' </summary>
    Private Shared ReadOnly Property Main As results
        Get
            Return pom.My.MyProject.Forms.results
        End Get
    End Property

    <Fact>
    Sub MM1QueueFollowsTheTextbookFormulas()
        Ui.Run(Sub()
                   NewProblem("Waiting Lines", "M/M/1  (exponential service times)", 0)
                   ' The first row is left empty and the next two rows hold an arrival rate of 2
                   ' and a service rate of 3, so the system is busy 2/3 of the time.
                   Enter({Nothing}, {2}, {3})
                   Solve()
                   Assert.Equal("1.33", Beside("Average number in the queue"))   ' 2²/(3·(3-2))
                   Assert.Equal("2", Beside("Average number in the system"))
                   ' Time in queue is Lq divided by the arrival rate: 1.33 / 2 = .67.
                   Assert.Equal(".67", Beside("Average time in the queue"))
               End Sub)
    End Sub

    <Fact>
    Sub MG1ShowsTheIdleProbability()
        Ui.Run(Sub()
                   NewProblem("Waiting Lines", "M/G/1  (general service times)", 0)
                   ' Arrival rate 4 and service rate 5, with .1 squared taken as the service-time
                   ' variance in the queue formula below.
                   Enter({Nothing}, {4}, {5}, {1}, {0.1})
                   Solve()
                   Assert.Equal(".2", Beside("Probability (% of time) system is empty"))   ' 1 - 4/5
                   Assert.Equal("2", Beside("Average number in the queue"))   ' (16·.01 + .64)/(2·.2)
               End Sub)
    End Sub

    <Fact>
    Sub CrashingShowsNoVarianceOfAnEarlierThreeTimeProblem()
        Ui.Run(Sub()
                   dataform.cellhasbeenmodified = False
                   NewProblem("Project Management (PERT/CPM)", "Three Time Estimate", 2)
                   ' Activity A has times 1, 2 and 9, and B, which follows A, has times 2, 5 and
                   ' 8. Both lie on the only path, so their variances add.
                   Enter({Nothing, Nothing, 1, 2, 9, Nothing, Nothing, Nothing, Nothing, "-"},
                         {Nothing, Nothing, 2, 5, 8, Nothing, Nothing, Nothing, Nothing, "A"})
                   Solve()
                   Assert.Equal("2.78", Shown("Project", 17))   ' (8/6)² + (6/6)²
                   ' The three time-estimate columns must stay visible while this method is
                   ' current, so the later Crashing run can show that they are not carried over.
                   For col As Integer = 3 To 5   ' the optimistic, most likely and pessimistic times
                       Assert.True(output1.Problem.Columns(col).Visible, output1.Problem.Columns(col).HeaderText)
                   Next
                   NewProblem("Project Management (PERT/CPM)", "Crashing", 2)
                   ' The normal times are 3 and 4 for activities A and B, so the project takes 3 +
                   ' 4 = 7 days before any crashing.
                   Enter({Nothing, Nothing, Nothing, Nothing, Nothing, 3, 2, 10, 20, "-"},
                         {Nothing, Nothing, Nothing, Nothing, Nothing, 4, 3, 10, 30, "A"})
                   Solve()
                   Assert.Equal("7", Shown("Project", 6))
                   ' Rows 16 and 17 held the variance figures of the three-time run, and both must
                   ' now be empty.
                   Assert.Null(Shown("Project", 16))
                   Assert.Null(Shown("Project", 17))
               End Sub)
    End Sub

    <Fact>
    Sub CriticalPathIsTheLongestChain()
        Ui.Run(Sub()
                   dataform.cellhasbeenmodified = False   ' as the grid leaves it after an edit
                   NewProblem("Project Management (PERT/CPM)", "Single Time Estimate", 4)
                   ' D follows both B and C. C finishes at 3 + 2 = 5 but D can start as late as 12
                   ' - 5 = 7, which leaves C two units of slack.
                   Enter({Nothing, Nothing, Nothing, Nothing, Nothing, 3, Nothing, Nothing, Nothing, "-"},
                         {Nothing, Nothing, Nothing, Nothing, Nothing, 4, Nothing, Nothing, Nothing, "A"},
                         {Nothing, Nothing, Nothing, Nothing, Nothing, 2, Nothing, Nothing, Nothing, "A"},
                         {Nothing, Nothing, Nothing, Nothing, Nothing, 5, Nothing, Nothing, Nothing, "B", "C"})
                   Solve()
                   Assert.Equal("12", Shown("Project", 6))   ' A-B-D: 3 + 4 + 5
                   Assert.Equal("2", Shown("C", 15))         ' slack of C
               End Sub)
    End Sub

    <Fact>
    Sub MinimumSpanningTreeTakesTheCheapestArcs()
        Ui.Run(Sub()
                   NewProblem("Networks", "Minimum Spanning Tree", 4)
                   ' Arcs 1-2 and 2-3 cost 1 each and 3-4 costs 2, which gives a total of 4. Arc
                   ' 1-3, with cost 3, would close a cycle and is left out.
                   Enter({1, 2, 1}, {1, 3, 3}, {2, 3, 1}, {3, 4, 2})
                   Main.scrollTexts1.Value = 1
                   Solve()
                   Assert.Equal("4", Shown("Total", 5))
                   ' Branch 3 is the arc from 2 to 3, the third row entered. Trim removes any
                   ' padding around the Y.
                   Assert.Equal("Y", Shown("Branch 3", 4).Trim())
               End Sub)
    End Sub

    <Fact>
    Sub PChartLimitsAreThreeSigmaAroundPBar()
        Ui.Run(Sub()
                   NewProblem("Quality Control", "p-Charts", 3)
                   ' Defect counts of 5, 10 and 15, each in a sample of 100 set on the next line.
                   Enter({5}, {10}, {15})
                   Main.scrollTexts1.Value = 100
                   Main.Combo1.SelectedIndex = 1   ' 3 sigma
                   Solve()
                   ' pbar = 30/300 = .1, sigma = sqrt(.1·.9/100) = .03
                   Assert.Equal(".19", Beside("UCL"))
                   Assert.Equal(".01", Beside("LCL"))
               End Sub)
    End Sub

    <Fact>
    Sub AcceptanceSamplingPlanFollowsThePickedRisks()
        Ui.Run(Sub()
                   NewProblem("Quality Control", "Acceptance sampling", 0)
                   ' AQL is .02 and LTPD is .08, which gives the ratio of 4 used below.
                   Enter({0.02}, {0.08})
                   ModulesBTests.Pick(2, 1, 1)   ' ALPHA .01
                   ModulesBTests.Pick(3, 1, 1)   ' BETA .05
                   Solve()
                   Assert.Equal({".08", ".01", ".05"}, {Shown("LTPD", 1), Shown("ALPHA", 1), Shown("BETA", 1)})
                   ' LTPD/AQL 4 lies between the c = 8 and c = 9 ratios (4.115, 3.803): n = 4.130/.02.
                   Assert.Equal("207", Beside("Sample Size"))
               End Sub)
    End Sub

    <Fact>
    Sub VariablesSamplingInterpolatesTheRiskTable()
        Ui.Run(Sub()
                   NewProblem("Quality Control", "Variables sampling", 0)
                   ' The means 50 and 48 differ by 2, the risks are 1.6% and 10%, and the standard
                   ' deviation is 2.
                   Enter({50}, {48}, {0.016}, {0.1}, {2})
                   Solve()
                   ' z for 1.6% lies .6 of the way from 2.33 to 2.05: 2.162; with 1.28 for 10%,
                   ' n = (3.442 * 2 / 2)^2 = 11.85, rounded up.
                   Assert.Equal("12", Beside("Sample Size"))
               End Sub)
    End Sub

    <Fact>
    Sub XBarChartOfMeansWithThePopulationStandardDeviation()
        Ui.Run(Sub()
                   Try
                       ' Standard deviation picked as the spread of a raw-data chart stays for the next.
                       NewProblem("Quality Control", "x-bar and R-bar Charts", 2, 3, Sub(c) c.option12.Checked = True)
                       Enter({10, 12})
                       Main.optscale0.Checked = True
                       Main.optScale1.Checked = True
                       ' Cleared so the next NewProblem starts as if the first problem had been
                       ' saved.
                       dataHasBeenModified = False
                       NewProblem("Quality Control", "x-bar and R-bar Charts", 3, 0, Sub(c) c.option13.Checked = True)
                       ' The three sample means average to 12, the center line.
                       Enter({10}, {12}, {14})
                       Main.scrollTexts1.Value = 4   ' sample size
                       Main.scrollTexts2.Value = 2   ' population standard deviation
                       Solve()
                       ' 4 sigma: 12 plus or minus 4 * 2 / sqrt(4).
                       Assert.Equal({"16", "12", "8"}, {Beside("UCL"), Beside("CL (Center line)"), Beside("LCL")})
                   Finally
                       ' The scale choice is global and survives the test, so it is reset even
                       ' when an assertion fails.
                       resultsOptscale = 0
                       Main.optscale0.Checked = True
                   End Try
               End Sub)
    End Sub

    <Fact>
    Sub MixedSystemMultipliesItsParallelStages()
        Ui.Run(Sub()
                   NewProblem("Reliability", "Mixed", 2, 2)
                   ' Stage one puts .9 and .5 in parallel. In stage two, .8 sits beside a 0, which
                   ' leaves that stage at .8.
                   Enter({0.9, 0.8}, {0.5, 0})
                   Solve()
                   Assert.Equal(".95", Shown("Prll System Rel", 1))   ' 1 - .1·.5
                   Assert.Equal(".76", Shown("Overall Reliability", 1))   ' .95·.8
               End Sub)
    End Sub

    <Fact>
    Sub SimulationTurnsFrequenciesIntoCumulativeProbabilities()
        Ui.Run(Sub()
                   NewProblem("Simulation", "", 3, 10)
                   ' Frequencies 2, 3 and 5 out of 10 give probabilities of .2, .3 and .5.
                   ' Category 2 closes at the cumulative value .2 + .3.
                   Enter({1, 2}, {2, 3}, {3, 5})
                   Solve()
                   Assert.Equal(".5", Shown("Category 2", 4))
                   Assert.Equal("2.3", Shown("Total", 5))      ' expected value 1·.2 + 2·.3 + 3·.5
                   Assert.Equal("10", Shown("Total", 6))       ' all trials counted
               End Sub)
    End Sub

    <Fact>
    Sub SimulationDrawsFollowTypedRandomNumbers()
        Ui.Run(Sub()
                   Try
                       ' Booknumber 2 with setAuthor changes the author setting. The Finally block
                       ' restores book 1 for later tests.
                       booknumber = 2
                       Main.setAuthor()
                       NewProblem("Simulation", "", 2, 3)
                       ' Two values with one count each give cumulative probabilities of .5 and 1.
                       Enter({1, 1}, {2, 1})
                       Main.Combo1.SelectedIndex = 3   ' User enters random numbers
                       ' The first argument is one past the number of category rows, here 2 + 1 =
                       ' 3, which is the row just below the totals.
                       EnterFrom(3, {30}, {70}, {10})   ' below the totals row, one per trial
                       Solve()
                       ' Cumulative .5 and 1: 30 and 10 draw value 1, 70 draws value 2.
                       Assert.Equal("2", Shown("Category 1", 6))
                       Assert.Equal("1", Shown("Category 2", 6))
                       ' A draw equal to a cumulative value counts in the category it closes.
                       dataHasBeenModified = False   ' as after a save
                       NewProblem("Simulation", "", 4, 4)
                       ' Draws of 10, 35 and 75 land exactly on cumulative values, and each one
                       ' must count in the category whose range it ends, not the next.
                       Enter({0, 10}, {1, 25}, {2, 40}, {3, 25})   ' cumulative .10, .35, .75, 1
                       Main.Combo1.SelectedIndex = 3
                       EnterFrom(5, {10}, {35}, {75}, {99})
                       Solve()
                       For n = 1 To 4
                           Assert.Equal("1", Shown("Category " & n, 6))
                       Next
                       dataHasBeenModified = False
                       NewProblem("Simulation", "", 3, 2)
                       Enter({0, 70}, {1, 10}, {2, 20})   ' cumulative .7, .8, 1
                       Main.Combo1.SelectedIndex = 3
                       ' 70 equals the cumulative value of category 1 and 80 equals that of
                       ' category 2, so each category gets one draw.
                       EnterFrom(4, {70}, {80})
                       Solve()
                       Assert.Equal("1", Shown("Category 1", 6))
                       Assert.Equal("1", Shown("Category 2", 6))
                   Finally
                       booknumber = 1
                       Main.setAuthor()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Sub SimulationTrialsRaisedAfterTypedRandomNumbersGetTheirRows()
        Ui.Run(Sub()
                   Try
                       booknumber = 2
                       Main.setAuthor()
                       NewProblem("Simulation", "", 2, 2)
                       Enter({1, 1}, {2, 1})
                       Main.Combo1.SelectedIndex = 3   ' User enters random numbers
                       ' The trial count is raised from 2 to 3 after the random-number mode is
                       ' chosen. The third typed number, 10, must still be counted.
                       Main.scrollTexts1.Value = 3
                       EnterFrom(3, {70}, {70}, {10})
                       Solve()
                       Assert.Equal("1", Shown("Category 1", 6))
                       ' Draws 70 and 70 exceed .5 and fall in category 2, while 10 falls in
                       ' category 1.
                       Assert.Equal("2", Shown("Category 2", 6))
                   Finally
                       booknumber = 1
                       Main.setAuthor()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Sub TimeStudyAddsTheAllowanceToTheNormalTime()
        Ui.Run(Sub()
                   NewProblem("Work Measurement", "Time Study", 2, 3)
                   ' Each row holds a rating percent and then three observed times. Their means
                   ' are 3 and 5, at ratings of 100% and 120%.
                   Enter({100, 2, 3, 4}, {120, 5, 5, 5})
                   ' A 10% allowance: 9 · 1.1 = 9.9.
                   Main.scrollTexts1.Value = 10
                   Solve()
                   Assert.Equal("9", Shown("Normal proc time", 3))   ' 3·1.0 + 5·1.2
                   Assert.Equal("9.9", Shown("Standard time", 3))
               End Sub)
    End Sub

    <Fact>
    Sub NaiveForecastRepeatsTheLastValue()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 4)
                   Enter({10}, {12}, {15}, {14})
                   Main.Combo1.SelectedIndex = 0
                   Solve()
                   Assert.Equal("14", Shown("next period", 1))
                   ' The errors are 12-10, 15-12 and 14-15, and MAD = (2 + 3 + 1) / 3.
                   Assert.Equal("2", Shown("MAD", 1))    ' errors 2, 3, -1
               End Sub)
    End Sub

    ' dataChecker: each failing check shows its message and keeps the data screen (one switch of
    ' module per run, as a new run starts with no unsaved problem).
    <Fact>
    Sub InputChecksStopTheSolveWithTheirMessage()
        Ui.Run(Sub()
                   NewProblem("Waiting Lines", "M/M/1  (exponential service times)", 0)
                   ' An arrival rate of 0 must be rejected before any formula divides by it.
                   Enter({Nothing}, {0}, {3})
                   Solve()
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("The arrival rate must be greater than 0."))
                   ' The same problem is edited in place. Equal rates of 3 and 3 fail the stricter
                   ' check.
                   Enter({Nothing}, {3}, {3})
                   Solve()
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("The service rate must be strictly greater than the arrival rate."))
               End Sub)
        Ui.Run(Sub()
                   NewProblem("Reliability", "Mixed", 2, 2)
                   ' Only the first row is filled, and 1.5 is outside 0 to 1.
                   Enter({1.5, 0.8})
                   Solve()
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("All values must be probabilities between 0 and 1"))
               End Sub)
        Ui.Run(Sub()
                   NewProblem("Quality Control", "p-Charts", 3)
                   ' The second sample's 120 defects exceed the sample size of 100 set below.
                   Enter({5}, {120}, {15})
                   Main.scrollTexts1.Value = 100
                   Solve()
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("The number of defects in sample 2 is greater than sample size"))
                   ' After a failed check, the data screen stays shown instead of giving way to
                   ' the results.
                   Assert.True(dataform.Visible)
               End Sub)
    End Sub

    ' The SIM check sums the frequencies of the category rows: zero frequencies are refused,
    ' and any positive one passes.
    <Fact>
    Sub SimulationCheckSumsTheCategoryFrequencies()
        Ui.Run(Sub()
                   NewProblem("Simulation", "", 2, 5)
                   ' Both frequencies are 0, so the total is zero.
                   Enter({1, 0}, {2, 0})
                   Solve()
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("The total frequency is zero"))
                   Ui.Messages.Clear()
                   ' Row 1 now has a frequency of 1, which makes the total positive. Row 2 keeps
                   ' its 0.
                   Enter({1, 1})
                   Solve()
                   Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("frequency"))
                   ' All 5 trials set by NewProblem are run once the check passes.
                   Assert.Equal("5", Shown("Total", 6))
               End Sub)
    End Sub
End Class
