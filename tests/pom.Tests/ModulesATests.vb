''' <summary>
''' Aggregate planning, assignment, transportation, line balancing, breakeven, capital investment,
''' decision analysis, factor rating, location and game theory, each solved from the data grid.
''' </summary>
Public Class ModulesATests
    ''' <summary>
    ''' Reads the first column's header with carriage returns removed, where the solved grids show
    ''' their optimal-value line, so the asserts can compare it as one line.
    ''' </summary>
    Private Shared Function Header(grid As DataGridView) As String
        Return grid.Columns(0).HeaderText.Replace(vbCr, "")
    End Function

    ''' <summary>
    ''' Fills the plan shared by the two aggregate tests, typing from column 0: rows 1 to 3 are the
    ''' three periods, and the last six rows carry only a column-7 value.
    ''' </summary>
    Private Shared Sub TypeAggregatePlan()
        ' Each Nothing in n marks a cell the plan gives no value.
        Dim n As Object = Nothing
        ' Demand and regular, overtime and subcontract capacity; the costs in column 7.
        EnterFrom(0, {100, 150, 50, 50, n, n, 10}, {200, 150, 50, 50, n, n, 15}, {150, 150, 50, 50, n, n, 20},
             {n, n, n, n, n, n, 2}, {n, n, n, n, n, n, 5}, {n, n, n, n, n, n, 0}, {n, n, n, n, n, n, 0},
             {n, n, n, n, n, n, 0}, {n, n, n, n, n, n, 150})
    End Sub

    <Fact>
    Sub AggregatePlanSmoothsProductionAtAverageDemand()
        Ui.Run(Sub()
                   NewProblem("Aggregate Planning", "Aggregate Planning", 3)
                   TypeAggregatePlan()
                   Solve()
                   ' 150 a period: 450 units at $10 and 50 unit-periods held at $2.
                   Assert.Equal("150", Shown("Period 2", 5, output1.Problem))
                   Assert.Equal("$100", Shown("Subtotal Costs", 8, output1.Problem))
                   Assert.Equal("$4600", Shown("Total Cost", 1, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub AggregateTransportationModelShipsRegularTimeForward()
        Ui.Run(Sub()
                   NewProblem("Aggregate Planning", "Transportation Model", 3)
                   TypeAggregatePlan()
                   Solve()
                   ' The transportation formulation reaches the same $4,600 as the smoothing plan
                   ' above, shipping 50 units of period 1 regular time forward.
                   Assert.Equal("Optimal cost = $4,600", Header(output1.Problem))
                   Assert.Equal("50", Shown("Period 1 RegTime", 2, output1.Problem))
                   ' 12 is the $10 regular-time cost plus one period of the $2 holding cost, the
                   ' price of a period-1 unit used in period 2.
                   Assert.Equal("12", Shown("Period 1 RegTime", 2, Window(2)))
               End Sub)
    End Sub

    <Fact>
    Sub AssignmentFindsTheCheapestAndTheMostProfitableMatching()
        Ui.Run(Sub()
                   NewProblem("Assignment", "", 3, 3)
                   ' With costs 9 2 7 / 6 4 3 / 5 8 1, job 1 takes column 2, job 2 column 1 and
                   ' job 3 column 3, for 2 + 6 + 1 = 9, the least of the six matchings.
                   EnterFrom(1, {9, 2, 7}, {6, 4, 3}, {5, 8, 1})
                   Solve()
                   Assert.Equal("Optimal cost = 9", Header(output1.Problem))
                   Assert.Equal("Assign 2", Shown("Job 1", 2, output1.Problem))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   ' With option11 checked the same matrix is maximized: 7 + 6 + 8 = 21, with job
                   ' 3 taking column 2 for its 8.
                   NewProblem("Assignment", "", 3, 3, options:=Sub(c) c.option11.Checked = True)
                   EnterFrom(1, {9, 2, 7}, {6, 4, 3}, {5, 8, 1})
                   Solve()
                   Assert.Equal("Optimal profit = 21", Header(output1.Problem))
                   Assert.Equal("Assign 8", Shown("Job 3", 2, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub TransportationFindsTheMinimumCost()
        Ui.Run(Sub()
                   NewProblem("Transportation", "", 2, 3)
                   ' Sources of 20 and 30, with costs 2 3 1 and 5 4 8, meet demands of 10, 25 and
                   ' 15 exactly. The optimum ships source 1's 5 and 15 to destinations 1 and 3,
                   ' and source 2's 5 and 25 to destinations 1 and 2: 10 + 15 + 25 + 100 = 150.
                   EnterFrom(1, {2, 3, 1, 20}, {5, 4, 8, 30}, {10, 25, 15})
                   Solve()
                   Assert.Equal("Optimal cost = $150", Header(output1.Problem))
                   ' Source 2 sends 5 units to destination 1 at $5 each, $25.
                   Assert.Equal("5/$25", Shown("Source 2", 1, Window(5)))
                   Assert.Equal("[2]", Shown("Source 1", 2, Window(3)))
                   ' A second solve with other data refills windows 2 to 6 and lays them out again, unchosen.
                   pom.My.MyProject.Forms.results.endSolveTSB.PerformClick()
                   ' Only the two source rows are retyped, swapped; the demand row stays as it
                   ' was.
                   EnterFrom(1, {5, 4, 8, 20}, {2, 3, 1, 30})
                   Solve()
                   Assert.Equal({"2", "[2]", "(2)", "10/$20", "Destination 2"},
                                {Shown("Source 1", 1, output2.Problem), Shown("Source 1", 1, output3.Problem), Shown("Source 1", 1, output4.Problem),
                                 Shown("Source 2", 1, output5.Problem), Shown("Source 1", 1, output6.Problem)})
                   Assert.All({output2, output3, output4, output5, output6}, Sub(w) Assert.Equal(FormWindowState.Normal, w.WindowState))
               End Sub)
    End Sub

    <Fact>
    Sub TransportationAddsADummyForUnbalancedSupplyAndDemand()
        Ui.Run(Sub()
                   NewProblem("Transportation", "", 2, 3)
                   ' Supply is 25 + 30 = 55 against demand of 50. Source 1 sends 10 and 15 to
                   ' destinations 1 and 3 ($35), and source 2 sends 25 to destination 2 ($100) and
                   ' its other 5 to the dummy in column 4.
                   EnterFrom(1, {2, 3, 1, 25}, {5, 4, 8, 30}, {10, 25, 15})
                   Solve()
                   ' Five units of spare supply go to the dummy column at no cost.
                   Assert.Equal("Optimal cost = $135", Header(output1.Problem))
                   Assert.Equal("5", Shown("Source 2", 4, output1.Problem))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   NewProblem("Transportation", "", 2, 3)
                   ' Supply is 45 against demand of 50. The dummy row takes 5 of destination 1,
                   ' leaving source 1's 5 and 15 to destinations 1 and 3 ($25) and source 2's 25
                   ' to destination 2 ($100).
                   EnterFrom(1, {2, 3, 1, 20}, {5, 4, 8, 25}, {10, 25, 15})
                   Solve()
                   ' Five units short: the dummy row leaves them at the destination cheapest to leave.
                   Assert.Equal("Optimal cost = $125", Header(output1.Problem))
                   Assert.Equal("5", Shown("Dummy", 1, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub TransportationMaximisesProfit()
        Ui.Run(Sub()
                   ' Maximizing the same data, source 2 sends 10, 5 and 15 for 50 + 20 + 120, and
                   ' source 1 sends its 20 to destination 2 for 60, which makes 250 in all.
                   NewProblem("Transportation", "", 2, 3, options:=Sub(c) c.option11.Checked = True)
                   EnterFrom(1, {2, 3, 1, 20}, {5, 4, 8, 30}, {10, 25, 15})
                   Solve()
                   Assert.Equal("Optimal profit = $250", Header(output1.Problem))
                   Assert.Equal("15", Shown("Source 2", 3, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub TransportationStepsFromTheNorthwestCornerToTheOptimum()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Transportation", "", 2, 3)
                   EnterFrom(1, {2, 3, 1, 20}, {5, 4, 8, 30}, {10, 25, 15})
                   ' With Combo1 at index 1, stepping starts from the northwest-corner allocation:
                   ' source 1 fills 10 and 10, source 2 fills 15 and 15, costing 20 + 30 + 60 +
                   ' 120 = $230.
                   main.Combo1.SelectedIndex = 1
                   main.STEPTSM.PerformClick()
                   Assert.Equal("cost = $230", Header(output1.Problem))
                   Assert.Equal("Destination 3", output1.Problem.Columns(3).HeaderText)
                   main.STEPTSM.PerformClick()
                   Assert.Equal("cost = $170", Header(output1.Problem))
                   main.STEPTSM.PerformClick()
                   Assert.Equal("Optimal cost = $150", Header(output1.Problem))
                   Assert.Equal("You have reached the (unique) optimal solution", main.rInstructionv5.Text)
                   ' SOLVETSM finishes from the reached optimum, where source 1 ships 15 to
                   ' destination 3.
                   main.SOLVETSM.PerformClick()
                   Assert.Equal("15", Shown("Source 1", 3, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub LineBalancingByLongestOperationTime()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Assembly Line Balancing", "", 4)
                   ' The task times are 5, 3, 4 and 2; B and C follow A, and D follows both B and
                   ' C.
                   EnterFrom(0, {5}, {3, "A"}, {4, "A"}, {2, "B", "C"})
                   main.ExtraOpts1.Checked = True
                   ' The 6 typed here is the station capacity that the 77.78% below divides by.
                   main.Cycletext2.Text = "6"
                   Solve()
                   ' 14 seconds of work in three stations of 6: A | C | B, D.
                   Assert.Equal("3", Shown("Actual # of stations", 1, output1.Problem))
                   Assert.Equal("C", CStr(output1.Problem.Item(1, 2).Value))
                   ' 14 / (3 * 6) = 77.78%.
                   Assert.Equal("77.78%", Shown("Efficiency", 1, output1.Problem))
                   ' 5 is the largest station load: A alone, or B and D together.
                   Assert.Equal("5", Shown("Cycle time", 1, Window(2)))
                   ' Task 9 renamed to A repeats task 1's name; the grid has only 8 columns.
                   dataHasBeenModified = False   ' as after a save
                   NewProblem("Assembly Line Balancing", "", 9)
                   EnterFrom(0, {1}, {1}, {1}, {1}, {1}, {1}, {1}, {1}, {1})
                   dataform.Problem.CurrentCell = dataform.Problem.Item(0, 8)
                   ' The flag is raised around the single write of task 9's name and cleared right
                   ' after it.
                   dataform.cellhasbeenmodified = True
                   dataform.Problem.CurrentCell.Value = "A"
                   dataform.cellhasbeenmodified = False
                   main.ExtraOpts1.Checked = True
                   main.Cycletext2.Text = "6"
                   Solve()
                   Assert.Contains(Messages, Function(m) m.Contains("Two branches have the same name - A."))
                   ' The duplicate must surface as the named message, not as a routine failure.
                   Assert.DoesNotContain(Messages, Function(m) m.StartsWith("Problem inside routine"))
               End Sub)
    End Sub

    <Fact>
    Sub BreakevenCrossoverPoints()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Breakeven Analysis", "Crossover/Cost-Volume Analysis", 2, 3)
                   ' Fixed costs are 1000, 2000 and 3000; unit costs are 5, 3 and 2.
                   EnterFrom(1, {Nothing, 1000, 2000, 3000}, {Nothing, 5, 3, 2})
                   main.scrollTexts1.Value = 800
                   Solve()
                   ' (F2 - F1) / (v1 - v2) = 1000 / 2.
                   Assert.Equal("500", Shown("Option 1 vs. Option 2", 1, output1.Problem))
                   ' At 500 units both options cost 1000 + 5 * 500 = 3500.
                   Assert.Equal("3500", Shown("Option 1 vs. Option 2", 2, output1.Problem))
                   ' 2000 / (5 - 2) = 666.67.
                   Assert.Equal("666.67", Shown("Option 1 vs. Option 3", 1, output1.Problem))
                   ' 4400 is option 2 at the volume of 800: 2000 + 3 * 800.
                   Assert.Equal("4400", Shown("Total Costs", 3, output1.Problem))
                   ' Options 2 and 3 both cost 2000 + 3x: one line, no crossover point of its own.
                   main.EDITDATAtsm.PerformClick()
                   EnterFrom(1, {Nothing, 1000, 2000, 2000}, {Nothing, 5, 3, 3})
                   Solve()
                   ' Option 3 now matches option 2, so it crosses option 1 at the same 500.
                   Assert.Equal("500", Shown("Option 1 vs. Option 3", 1, output1.Problem))
                   Assert.Equal("NONE", Shown("Option 2 vs. Option 3", 1, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub BreakevenPointIsFixedCostOverUnitContribution()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Breakeven Analysis", "Breakeven Analysis (Cost vs. Revenue)", 3)
                   ' Fixed cost is 10000, unit cost 5 and price 15.
                   EnterFrom(0, {Nothing, 10000}, {Nothing, 5}, {Nothing, Nothing, 15})
                   main.scrollTexts1.Value = 1500
                   Solve()
                   ' 10000 / (15 - 5) = 1000 units, bringing in 15000 of revenue.
                   Assert.Equal("1000", Shown("Costs vs. Revenues", 1, output1.Problem))
                   Assert.Equal("15000", Shown("Costs vs. Revenues", 2, output1.Problem))
                   ' At 1500 units: 1500 * 15 - 10000 - 1500 * 5 = 5000.
                   Assert.Equal("5000", Shown("Net profit", 1, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub MultiproductBreakevenDividesFixedCostByWeightedContribution()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Breakeven Analysis", "Multiproduct Break-Even Analysis", 2)
                   ' The columns are price, cost and forecast. 10 * 100 and 20 * 50 are both 1000
                   ' of sales, with contributions 1 - 6/10 and 1 - 10/20.
                   EnterFrom(0, {10, 6, 100}, {20, 10, 50})
                   main.scrollTexts1.Value = 900
                   Solve()
                   ' Contributions .4 and .5 on equal sales: 900 / .45.
                   Assert.Equal(".45", CStr(output1.Problem.Item(8, 2).Value))
                   Assert.Equal(2000, CDbl(Shown("Breakeven point", 1, output1.Problem)), 3)
                   ' Sales of 2.5 * 3 = 7.5 each, shares .5, contributions .4 and .6: 100 / .5.
                   main.EDITDATAtsm.PerformClick()
                   EnterFrom(0, {2.5, 1.5, 3}, {2.5, 1, 3})
                   main.scrollTexts1.Value = 100
                   Solve()
                   ' .5 * .4 + .5 * .6 = .5.
                   Assert.Equal(".5", CStr(output1.Problem.Item(8, 2).Value))
                   Assert.Equal(200, CDbl(Shown("Breakeven point", 1, output1.Problem)), 3)
               End Sub)
    End Sub

    <Fact>
    Sub CapitalInvestmentNetPresentValueAndInternalRate()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Capital Investment", "", 2)
                   EnterFrom(0, {0, 1000}, {600, 0}, {600, 0})
                   ' A 10% discount rate.
                   main.scrollTexts1.Value = 0.1
                   Solve()
                   ' 600/1.1 + 600/1.21 - 1000.
                   Assert.Equal("41.32", Shown("Total", 6, output1.Problem))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   NewProblem("Capital Investment", "", 2)
                   EnterFrom(0, {0, 1000}, {600, 0}, {600, 0})
                   ' Combo1 at index 1 makes the solve report the internal rate of return instead.
                   main.Combo1.SelectedIndex = 1
                   Solve()
                   ' 600x + 600x^2 = 1000 gives x = .8844, a rate of 13.07%.
                   Assert.Equal(".13", Shown("IRR", 1, output1.Problem))
                   ' .88 is the period-1 factor 1 / 1.1307 at that rate.
                   Assert.Equal(".88", Shown("Period 1", 3, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub DecisionTableExpectedValuePerfectInformationAndRegret()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Decision Analysis", "Decision Tables", 2, 2)
                   ' The probabilities are .3 and .7; option 1 pays 100 or -20, and option 2 pays
                   ' 40 or 30.
                   EnterFrom(1, {0.3, 0.7}, {100, -20}, {40, 30})
                   main.scrollTexts1.Value = 0.5
                   Solve()
                   ' The expected value of option 2 is .3 * 40 + .7 * 30 = 33, beating option 1's
                   ' 30 - 14 = 16.
                   Assert.Equal("33", Shown("Option 2", 3, output1.Problem))
                   ' 40 = .5 * 100 + .5 * (-20): option 1's best and worst payoffs weighted by the
                   ' .5 set above.
                   Assert.Equal("40", Shown("Option 1", 6, output1.Problem))
                   ' The expected value with perfect information is .3 * 100 + .7 * 30 = 51, less
                   ' the best 33.
                   Assert.Equal("18", Shown("Exp Value of Perfect Info", 3, Window(3)))
                   ' The regrets are 0 and 50 for option 1, and 60 and 0 for option 2; the smaller
                   ' maximum is 50.
                   Assert.Equal("50", Shown("Minimax regret", 3, Window(4)))
               End Sub)
    End Sub

    <Fact>
    Sub SinglePeriodModelSolvesAndReturnsToItsParameters()
        Ui.Run(Sub()
                   NewProblem("Decision Analysis", "Single-Period Model", 3)
                   EnterFrom(0, {5}, {-2}, {0}, {Nothing}, {Nothing}, {10, 0.3}, {20, 0.5}, {30, 0.2})
                   Solve()
                   ' Ordering 20: .3(10*5 - 10*2) + .7(20*5).
                   Assert.Equal("79", Shown("Order 20", 4, output1.Problem))
                   ' With perfect information the order matches demand: .3 * 50 + .5 * 100 + .2 *
                   ' 150 = 95, less the best expected value of 79.
                   Assert.Equal("16", Shown("Exp Value of Perfect Info", 4, Window(3)))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   ' Going back to the data keeps the typed values: the -2 in row 1 and the 20 in
                   ' row 6.
                   Assert.Equal("-2", CStr(dataform.Problem.Item(1, 1).Value))
                   Assert.Equal("20", CStr(dataform.Problem.Item(1, 6).Value))
                   ' A factor rating made next keeps its own rows when it goes back to its data.
                   NewProblem("Decision Analysis", "Factor Rating", 2, 2)
                   EnterFrom(0, {0.6, 80, 60}, {0.4, 50, 90})
                   Solve()
                   ' Option 2 scores .6 * 60 + .4 * 90 = 72.
                   Assert.Equal("72", Shown("Weighted Total", 3, output1.Problem))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   ' The data still holds only the two criteria typed, not the eight rows of the
                   ' single-period model before it.
                   Assert.Equal(2, nrows)
                   Assert.Equal("Criterion 2", CStr(dataform.Problem.Item(0, 1).Value))
               End Sub)
    End Sub

    <Fact>
    Sub DecisionTreeRollsBackExpectedValues()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Decision Analysis", "Decision Trees", 2)
                   Dim tree = pom.My.MyProject.Forms.frmDecTree
                   ' Each cmdAddBranches click adds two branches: node 1 gets nodes 2 and 3, and
                   ' node 2 gets nodes 4 and 5.
                   tree.scrollNumToAdd.Value = 2
                   tree.scrollNode.Value = 1 : tree.cmdAddBranches.PerformClick()
                   tree.scrollNode.Value = 2 : tree.cmdAddBranches.PerformClick()
                   tree.scrollNode.Value = 4 : tree.txtProb.Text = "0.6" : tree.txtProfit.Text = "100"
                   tree.scrollNode.Value = 5 : tree.txtProb.Text = "0.4" : tree.txtProfit.Text = "-20"
                   tree.scrollNode.Value = 3 : tree.txtProfit.Text = "30"
                   main.SolveDecTreeTSM.PerformClick()
                   ' .6 * 100 + .4 * (-20) = 52 beats 30.
                   Assert.Equal(52.0, nodes(2).Value, 3)
                   Assert.Equal(52.0, nodes(1).Value, 3)
                   ' childUsed 2 records that node 1 takes the branch to node 2.
                   Assert.Equal(2, nodes(1).childUsed)
                   main.EditDecTreeTSM.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Sub FactorRatingWeightsTheScores()
        Ui.Run(Sub()
                   NewProblem("Factor Rating", "", 2, 2)
                   EnterFrom(1, {0.6, 80, 60}, {0.4, 50, 90})
                   Solve()
                   ' The weighted totals are .6 * 80 + .4 * 50 = 68 and .6 * 60 + .4 * 90 = 72.
                   Assert.Equal("68", Shown("Weighted Total", 2, output1.Problem))
                   Assert.Equal("72", Shown("Weighted Total", 3, output1.Problem))
                   ' 36 is criterion 2's share of the second total, .4 * 90.
                   Assert.Equal("36", Shown("Factor 2", 3, Window(2)))
               End Sub)
    End Sub

    <Fact>
    Sub LocationCenterOfGravityAndDistances()
        Ui.Run(Sub()
                   NewProblem("Location", "Center of Gravity", 3)
                   ' The columns are weight, x and y: weights 1, 1 and 2 at (0, 0), (10, 0) and
                   ' (5, 10).
                   EnterFrom(0, {1, 0, 0}, {1, 10, 0}, {2, 5, 10})
                   Solve()
                   ' x = (0 + 10 + 2*5) / 4, y = (2*10) / 4.
                   Assert.Equal("5", Shown("Weighted Ave (COG)", 4, output1.Problem))
                   Assert.Equal("5", Shown("Weighted Ave (COG)", 5, output1.Problem))
                   ' 7.07 is the square root of 50, the straight-line length of a 5 by 5 offset.
                   Assert.Equal("7.07", Shown("Location 1", 2, Window(2)))
                   Assert.Equal("15", Shown("Location 1", 3, Window(3)))
                   ' Locations 2 and 3 both cost 2000 + 3x: one line, no crossover point of its own.
                   dataHasBeenModified = False   ' as after a save
                   NewProblem("Location", "Locational Cost-volume Analysis", 2, 3)
                   Enter({1000, 2000, 2000}, {5, 3, 3})
                   Solve()
                   Assert.Equal("500", Shown("Location 1 vs. Location 3", 1, output1.Problem))
                   Assert.Equal("NONE", Shown("Location 2 vs. Location 3", 1, output1.Problem))
                   ' Identical lines leave the crossover volume's cost cell empty.
                   Assert.Null(Shown("Location 2 vs. Location 3", 2, output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub GameWithoutSaddlePointMixesStrategies()
        Ui.Run(Sub()
                   NewProblem("Game Theory", "", 2, 2)
                   ' The payoffs 3 -1 / -2 4 have no saddle point: the row minima -1 and -2 stay
                   ' below the column maxima 3 and 4.
                   EnterFrom(1, {3, -1}, {-2, 4})
                   Solve()
                   ' p = (4 + 2) / 10, q = (4 + 1) / 10, v = (12 - 2) / 10.
                   Assert.Equal(".6", Shown("Row strat 1", 3, output1.Problem))
                   Assert.Equal(".5", Shown("Column Mix", 1, output1.Problem))
                   Assert.Equal("1", Shown("Value of game", 1, output1.Problem))
                   Assert.Equal("3", Shown("Minimax", 1, Window(4)))
               End Sub)
    End Sub
End Class
