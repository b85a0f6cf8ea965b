''' <summary>
''' GOA, INV, JOB, LAY, LEA, LIN, LOT, MAR, MAT and MIX solved from the grid as a user does it,
''' each checked against the textbook computation of its input.
''' </summary>
Public Class ModulesBTests
    ''' <summary>Picks item index of the cell's drop-down (signs: 0 is &lt;=, 1 is =, 2 is &gt;=).</summary>
    Friend Shared Sub Pick(row As Integer, col As Integer, index As Integer)
        dataform.Problem.CurrentCell = dataform.Problem.Item(col, row)
        dataform.ComboBox1.SelectedIndex = index
        dataform.comboboxChange(index)
    End Sub

    <Fact>
    Sub EoqIsTheSquareRootOfTwoDsOverH()
        Ui.Run(Sub()
                   NewProblem("Inventory", "Economic Order Quantity (EOQ) Model", 2)
                   EnterFrom(0, {1000}, {50}, {10}, {5})
                   Solve()
                   ' sqrt(2 * 1000 * 50 / 10) = 100; setup and holding 500 each.
                   Assert.Equal("100", Beside("Optimal order quantity", output1.Problem))
                   Assert.Equal("1000", Beside("Total Inventory (Holding + Setup) Cost", output1.Problem))
                   Assert.Equal("Cost Curve", capgraph)
               End Sub)
    End Sub

    <Fact>
    Sub SinglePeriodLabelsEachMarginOnItsValue()
        Ui.Run(Sub()
                   NewProblem("Inventory", "Single Period Inventory (Normal Distribution)", 0)
                   Enter({10}, {6}, {1}, {100}, {20})
                   Solve()
                   Assert.Equal("4", Beside("Marginal Profit, MP", output1.Problem))   ' 10 - 6
                   Assert.Equal("5", Beside("Marginal Loss, ML", output1.Problem))     ' 6 - 1
               End Sub)
    End Sub

    <Fact>
    Sub SinglePeriodUnderBook2ShowsTheServiceLevel()
        Ui.Run(Sub()
                   Try
                       booknumber = 2
                       pom.My.MyProject.Forms.results.setAuthor()
                       NewProblem("Inventory", "Single Period Inventory (Normal Distribution)", 0)
                       Enter({20}, {8}, {3}, {100}, {20})
                       Solve()
                       Assert.Equal(0.706, CDbl(Beside("Service Level, Cs/(Cs+Co)", output1.Problem)), 3)   ' Cs 12, Co 5: 12/17
                   Finally
                       booknumber = 1
                       pom.My.MyProject.Forms.results.setAuthor()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Sub SafetyStockUnderBook3ComparesReorderPoints()
        Ui.Run(Sub()
                   Try
                       booknumber = 3
                       pom.My.MyProject.Forms.results.setAuthor()
                       NewProblem("Inventory", "Reorder Point/Safety Stock (Discrete Distribution)", 3)
                       ' Reorder point 50, carrying 5, stockout 40, 6 orders; demand 50, 60, 70.
                       EnterFrom(0, {50}, {5}, {40}, {6})
                       EnterFrom(6, {50, 0.5}, {60, 0.3}, {70, 0.2})
                       Solve()
                       ' Reorder point 70 has the least expected cost, 65: 20 over the 50.
                       Assert.Equal({"65", "20", "70"}, {Beside("Minimal cost"), Beside("Best safety stock"), Beside("Revised reorder point")})
                   Finally
                       booknumber = 1
                       pom.My.MyProject.Forms.results.setAuthor()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Sub QuantityDiscountTakesTheCheapestPriceBreak()
        Ui.Run(Sub()
                   NewProblem("Inventory", "Quantity Discount Model", 3)
                   ' H of -20 means 20% of the price.
                   EnterFrom(0, {5000}, {49}, {-20}, {}, {}, {1, 999, 5}, {1000, 1999, 4.8}, {2000, 999999, 4.75})
                   Solve()
                   ' The 4.80 break's EOQ of 714 is raised to 1000: 24000 + 245 + 480.
                   Assert.Equal("1000", Beside("Optimal order quantity", output1.Problem))
                   Assert.Equal("24725", Beside("Total Cost", output1.Problem))
                   Assert.Equal("714.43", Beside("1000 to", Window(2)))
               End Sub)
    End Sub

    <Fact>
    Sub ShortestProcessingTimeSequencesJobsByTheirTimes()
        Ui.Run(Sub()
                   NewProblem("Job Shop Scheduling", "", 3)
                   ' Received, processing time, due date, operations.
                   EnterFrom(0, {0, 6, 8, 1}, {0, 2, 6, 1}, {0, 8, 12, 1})
                   Solve()
                   ' Job 2, 1, 3 end at 2, 8, 16; job 3 is 4 late.
                   Assert.Equal("Sequence: Job 2, Job 1, Job 3", output1.Label1.Text)
                   Assert.Equal("8.67", Beside("AVERAGE", output1.Problem, 8))
                   Assert.Equal("1.33", Beside("AVERAGE", output1.Problem, 10))
                   Assert.Equal("12.67", Beside("LPT", Window(3), 2))
                   ' Starting on day 5, the jobs end on days 6, 12 and 20; job 3, received on day 2,
                   ' is in the shop days 2 to 20, 19 days: flow times 12, 6 and 19.
                   Dim main = pom.My.MyProject.Forms.results
                   main.EDITDATAtsm.PerformClick()
                   main.scrollTexts1.Value = 5
                   EnterFrom(2, {2})
                   Solve()
                   Assert.Equal("19", Shown("Job 3", 8))
                   Assert.Equal("12.33", Beside("AVERAGE", output1.Problem, 8))
               End Sub)
    End Sub

    <Fact>
    Sub JohnsonsRuleGivesTheShortestMakespanOnTwoMachines()
        Ui.Run(Sub()
                   NewProblem("Job Shop Scheduling", "", 3, 2, Sub(c) c.option12.Checked = True)
                   User.Enter({3, 2}, {1, 4}, {5, 1})
                   Solve()
                   ' Job 2 (1 first on machine 1), then job 1, then job 3 (1 last on machine 2).
                   Assert.Equal("Sequence: Job 2, Job 1, Job 3", output1.Label1.Text)
                   Assert.Equal("10", Beside("Makespan", output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub LayoutPutsTheBusiestDepartmentInTheMiddleRoom()
        Ui.Run(Sub()
                   NewProblem("Layout", "", 3, 3)
                   pom.My.MyProject.Forms.results.Combo1.SelectedIndex = 1   ' Explicit enumeration
                   ' Symmetric distances: typing one half fills the other.
                   EnterFrom(0, {0, 2, 10}, {2, 0, 20}, {10, 20, 0}, {}, {}, {0, 1, 2}, {Nothing, 0, 1}, {Nothing, Nothing, 0})
                   Assert.Equal("1", CStr(dataform.Problem.Item(1, 6).Value))
                   Solve()
                   ' Dept 3 in room 2: (10 + 20) * 1 + 2 * 2 = 34 each way.
                   Assert.Equal("68", Beside("Total Movement", output1.Problem))
                   Assert.Equal("Room 2", Beside("Dept 3", output1.Problem))
               End Sub)
    End Sub

    <Fact>
    Sub LearningCurveTimesFallByTheCoefficientPerDoubling()
        Ui.Run(Sub()
                   NewProblem("Learning Curves", "Determine Times Given a Learning Coefficient", 3)
                   EnterFrom(1, {1}, {100}, {8}, {0.8})
                   Solve()
                   ' 100 * 0.8^3 for unit 8; 100 * 3^log2(0.8) for unit 3.
                   Assert.Equal("51.2", Beside("Time for last unit", output1.Problem))
                   Assert.Equal("70.2104", Beside("3", Window(2)))
               End Sub)
    End Sub

    <Fact>
    Sub LinearProgramMaximumAndDualValues()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 2, 2)
                   User.Enter({3, 5}, {1, 0, Nothing, 4}, {0, 2, Nothing, 12})
                   Assert.Equal(" 2X 2 <= 12", CStr(dataform.Problem.Item(5, 3).Value))
                   Solve()
                   ' Corners (0,0), (4,0), (0,6), (4,6): 3*4 + 5*6 = 42 at (4,6).
                   Assert.Equal({"4", "6", "42"}, {Shown("Solution->", 1), Shown("Solution->", 2), Shown("Solution->", 4)})
                   Assert.Equal({"3", "2.5"}, {Shown("Constraint 1", 5), Shown("Constraint 2", 5)})
                   Assert.Equal("42", Beside("Optimal Value (Z)", Window(3), 2))
               End Sub)
    End Sub

    <Fact>
    Sub LinearProgramCellsPassedOverLeaveTheDataUnmodified()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 2, 2)
                   User.Enter({3, 5}, {1, 1, Nothing, 14}, {0, 2, Nothing, 12})
                   dataHasBeenModified = False   ' as after a save
                   Dim g = dataform.Problem
                   g.CurrentCell = g.Item(1, 2)   ' constraint 1's X1, then constraint 2's, typing nothing
                   g.CurrentCell = g.Item(1, 3)
                   Assert.False(dataHasBeenModified)
                   EnterFrom(2, {4})
                   g.CurrentCell = g.Item(1, 3)
                   Assert.Equal("4X 1 + X 2 <= 14", CStr(g.Item(5, 2).Value).Trim())
                   Assert.True(dataHasBeenModified)
               End Sub)
    End Sub

    <Fact>
    Sub LinearProgramMinimizesWithGreaterThanRows()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 2, 2, Sub(c) c.option12.Checked = True)
                   User.Enter({2, 3}, {1, 1, Nothing, 4}, {1, 3, Nothing, 6})
                   Pick(2, 3, 2)
                   Pick(3, 3, 2)
                   Solve()
                   ' Corners (0,4) 12, (3,1) 9, (6,0) 12.
                   Assert.Equal({"3", "1", "9"}, {Shown("Solution->", 1), Shown("Solution->", 2), Shown("Solution->", 4)})
               End Sub)
    End Sub

    <Fact>
    Sub LinearProgramReportsInfeasibleAndUnbounded()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 2, 2)
                   User.Enter({1, 1}, {1, 1, Nothing, 2}, {1, 1, Nothing, 5})
                   Pick(3, 3, 2)
                   Solve()
                   Assert.Equal("There is no feasible solution", CStr(output1.Problem.Item(0, 0).Value))
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   User.Enter({1, 1}, {1, -1, Nothing, 2}, {0, 0, Nothing, 0})
                   Pick(3, 3, 0)
                   Solve()
                   Assert.Equal("The solution is unbounded", CStr(output1.Problem.Item(0, 0).Value))
               End Sub)
    End Sub

    <Fact>
    Sub LinearProgramStepsThroughTheTableauxByTheChosenColumns()
        Ui.Run(Sub()
                   NewProblem("Linear Programming", "", 2, 2)
                   User.Enter({3, 5}, {1, 0, Nothing, 4}, {0, 2, Nothing, 12})
                   Dim main = pom.My.MyProject.Forms.results
                   main.STEPTSM.PerformClick()
                   Assert.Equal("0", Beside("Z", output1.Problem, 5))
                   ' Clicking X 2 makes it enter: the second row pivots and Z reaches 30.
                   output1.Problem.ClearSelection()
                   output1.Problem.Columns(2).Selected = True
                   main.STEPTSM.PerformClick()
                   Assert.Equal("6", Beside("X 2", output1.Problem, 5))
                   Assert.Equal("-30", Beside("Z", output1.Problem, 5))
                   ' Finish solves the rest.
                   Solve()
                   Assert.Equal("42", Shown("Solution->", 4))
               End Sub)
    End Sub

    <Fact>
    Sub WagnerWhitinAndPartPeriodBalancingFindTheCheapestLots()
        Ui.Run(Sub()
                   NewProblem("Lot Sizing", "", 5)
                   ' Demand per period; holding 1 and setup 100 in the parameter column.
                   EnterFrom(0, {20, Nothing, Nothing, Nothing, 1}, {50, Nothing, Nothing, Nothing, 100}, {10}, {50}, {50})
                   Solve()
                   ' Lots of 80 in period 1 and 100 in period 4: 200 setup + 120 holding.
                   Assert.Equal("320", Beside("Total cost =", output1.Problem))
                   Dim summary = Window(2)
                   Assert.Equal("500", Beside("Lot for lot", summary, 4))
                   Assert.Equal("320", Beside("Part Period Balancing", summary, 4))
                   ' Lead time 2: the lots for periods 1 and 2 are released before period 1 and
                   ' still received, so every rule costs the same.
                   pom.My.MyProject.Forms.results.EDITDATAtsm.PerformClick()
                   EnterFrom(4, {Nothing, Nothing, Nothing, Nothing, 2})
                   Solve()
                   Assert.Equal("320", Beside("Total cost =", output1.Problem))
                   Assert.Equal("500", Beside("Lot for lot", Window(2), 4))
               End Sub)
    End Sub

    <Fact>
    Sub MarkovChainReachesItsSteadyState()
        Ui.Run(Sub()
                   NewProblem("Markov Analysis", "", 2)
                   EnterFrom(0, {1, 0.8, 0.2}, {0, 0.1, 0.9})
                   Solve()
                   ' pi1 = 0.1 / (0.2 + 0.1).
                   Assert.Equal(".3333", Beside("Steady State probability", output1.Problem))
                   Assert.Equal(".6667", Beside("Steady State probability", output1.Problem, 2))
               End Sub)
    End Sub

    <Fact>
    Sub MarkovAbsorptionUsesTheFundamentalMatrix()
        Ui.Run(Sub()
                   NewProblem("Markov Analysis", "", 4)
                   EnterFrom(0, {0.25, 1, 0, 0, 0}, {0.25, 0, 1, 0, 0}, {0.25, 0.1, 0.2, 0.5, 0.2}, {0.25, 0.3, 0.1, 0.2, 0.4})
                   Solve()
                   ' F = (I - B)^-1 = [.6 .2; .2 .5] / .26 and FA = F * [.1 .2; .3 .1].
                   Dim matrices = Window(4)
                   Dim f = Enumerable.Range(0, matrices.RowCount).First(Function(r) If(CStr(matrices.Item(0, r).Value), "").StartsWith("F matrix"))
                   Assert.Equal({"2.3077", ".7692"}, {CStr(matrices.Item(1, f + 1).Value), CStr(matrices.Item(2, f + 1).Value)})
                   Assert.Equal({".4615", ".5385"}, {CStr(output1.Problem.Item(1, 2).Value), CStr(output1.Problem.Item(2, 2).Value)})
                   Assert.Equal({".6538", ".3462"}, {CStr(output1.Problem.Item(1, 3).Value), CStr(output1.Problem.Item(2, 3).Value)})
               End Sub)
    End Sub

    <Fact>
    Sub MrpExplodesTheParentsReleaseIntoTheComponent()
        Ui.Run(Sub()
                   NewProblem("Material Requirements Planning", "", 2, 4)
                   ' Level, lead time, number per parent, on hand, lot size, minimum, periods 1-4.
                   EnterFrom(0, {0, 1, 1, 0, 0, 0, 0, 0, 0, 10}, {1, 2, 2, 5, 0, 0, 0, 0, 0, 0})
                   Solve()
                   Dim grid = output1.Problem
                   Assert.Equal(6, grid.ColumnCount)
                   ' The parent's 10 are released in period 3, so the part needs 20 - 5 there and
                   ' releases 15 two periods earlier.
                   Assert.Equal("10", CStr(grid.Item(4, 6).Value))
                   Assert.Equal("15", CStr(grid.Item(4, 11).Value))
                   Assert.Equal("15", CStr(grid.Item(2, 13).Value))
                   ' Two order lines for the same end item, 10 each in period 4: one table
                   ' whose gross requirement is 10 + 10.
                   dataHasBeenModified = False   ' as after a save
                   NewProblem("Material Requirements Planning", "", 2, 4)
                   For r = 0 To 1
                       dataform.Problem.CurrentCell = dataform.Problem.Item(0, r)
                       dataform.cellhasbeenmodified = True
                       dataform.Problem.CurrentCell.Value = "Table"
                   Next
                   dataform.cellhasbeenmodified = False
                   EnterFrom(0, {0, 1, 1, 0, 0, 0, 0, 0, 0, 10}, {0, 1, 1, 0, 0, 0, 0, 0, 0, 10})
                   Solve()
                   Assert.Equal(7, output1.Problem.RowCount)
                   Assert.Equal("20", Beside("Gross REQ.", output1.Problem, 5))
               End Sub)
    End Sub

    <Fact>
    Sub MrpUnderBook5GivesTheBook1Plan()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   Dim options = pom.My.MyProject.Forms.mrpKRM
                   Try
                       booknumber = 5
                       main.setAuthor()
                       NewProblem("Material Requirements Planning", "", 2, 4)
                       Assert.True(dataform.Visible And options.Visible)
                       options.option11.Checked = False   ' both lot-size options off
                       EnterFrom(0, {0, 1, 1, 0, 0, 0, 0, 0, 0, 10}, {1, 2, 2, 5, 0, 0, 0, 0, 0, 0})
                       Solve()
                       ' The same plan as book 1's above: release 10 in period 3, the part's 15 in period 1.
                       Dim grid = output1.Problem
                       Assert.Equal({"10", "15", "15"}, {CStr(grid.Item(4, 6).Value), CStr(grid.Item(4, 11).Value), CStr(grid.Item(2, 13).Value)})
                       ' Combining periods (first option, count 14 on the part): its needs of 10
                       ' in periods 5 and 6, less the 5 scheduled for period 6, make one order of
                       ' 15 released in period 4; the count runs past the last period.
                       dataHasBeenModified = False
                       NewProblem("Material Requirements Planning", "", 2, 7)
                       options = pom.My.MyProject.Forms.mrpKRM   ' closed and shown anew by the new problem
                       options.option11.Checked = True
                       EnterFrom(0, {0, 1, 1, 0, 0, 0, 0, 0, 0, 0, 0, 10, 10}, {1, 1, 1, 0, 14, 0, 0, 0, 0, 0, 0, 5, 0})
                       Solve()
                       Assert.Equal("15", CStr(output1.Problem.Item(5, 13).Value))
                   Finally
                       options.Close()
                       booknumber = 1
                       main.setAuthor()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Sub BranchAndBoundFindsTheIntegerOptimum()
        Ui.Run(Sub()
                   NewProblem("Integer and Mixed Integer Programming", "", 2, 2)
                   User.Enter({5, 8}, {1, 1, Nothing, 6}, {5, 9, Nothing, 45})
                   Solve()
                   ' The relaxation gives 41.25 at (2.25, 3.75); the best integer point is (0, 5).
                   Assert.Equal({"0", "5", "40"}, {Shown("X 1", 2), Shown("X 2", 2), Shown("Solution value", 2)})
                   ' 2x1 + 2x2 = 3 has the relaxation x1 + x2 = 1.5 but no integer point: no variable
                   ' is listed and the iterations say infeasible.
                   dataHasBeenModified = False   ' as after a save
                   NewProblem("Integer and Mixed Integer Programming", "", 1, 2)
                   User.Enter({1, 1}, {2, 2, Nothing, 3})
                   Pick(2, 3, 1)
                   Solve()
                   Assert.Null(Shown("X 1", 0))
                   Assert.Equal("Infeasible", CStr(Window(2).Item(3, 0).Value))
               End Sub)
    End Sub

    <Fact>
    Sub GoalProgrammingMeetsTheHigherPriorityFirst()
        Ui.Run(Sub()
                   NewProblem("Goal Programming", "", 3, 2)
                   ' Wt(d+), Prty(d+), Wt(d-), Prty(d-), X1, X2, sign, RHS.
                   User.Enter({0, 0, 0, 0, 1, 1, Nothing, 8}, {0, 0, 1, 1, 1, 1, Nothing, 10}, {1, 2, 1, 2, 1, 0, Nothing, 6})
                   Pick(1, 7, 0)
                   Solve()
                   ' x1 + x2 <= 8 leaves goal 1 (x1 + x2 = 10) 2 short; x1 = 6 is met.
                   Dim summary = Window(2)
                   Assert.Equal({"6", "2"}, {Beside("X 1", summary), Beside("X 2", summary)})
                   Assert.Equal({"2", "0"}, {Beside("Priority 1", summary), Beside("Priority 2", summary)})
                   ' The final tableau has the 3 goal rows, priorities 2 and 1, and last the
                   ' hard-constraint row, whose RHS of 0 says x1 + x2 <= 8 holds.
                   Dim tableau = Window(1)
                   Assert.Equal(6, tableau.RowCount)
                   Assert.Equal("0", CStr(tableau.Item(tableau.ColumnCount - 1, 5).Value))
               End Sub)
    End Sub
End Class
