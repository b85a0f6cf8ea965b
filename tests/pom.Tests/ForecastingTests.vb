''' <summary>
''' Drives the forecasting module through its forms as a user would. One test types a rising
''' six-period series, picks a two-period moving average, and checks the forecast and error
''' measures. The other solves twice and then switches to Inventory, recording which menu drop-downs
''' open and checking that the grid values and the dataHasBeenModified flag come through unchanged.
''' </summary>
Public Class ForecastingTests
    <Fact>
    Sub MovingAverageForecastsTheMeanOfTheLastPeriods()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 6)
                   Enter({10}, {12}, {14}, {16}, {18}, {20})
                   pom.My.MyProject.Forms.results.Combo1.SelectedIndex = 1   ' Moving Averages, 2 periods
                   Solve()
                   ' The last two values give (18 + 20) / 2 = 19. Each of the four earlier
                   ' two-period forecasts, 11, 13, 15 and 17, falls 3 short, so MAD is 3 and MSE
                   ' is 9.
                   Assert.Equal("19", Shown("next period", 1))
                   Assert.Equal("3", Shown("MAD", 1))
                   Assert.Equal("9", Shown("MSE", 1))
               End Sub)
    End Sub

    <Fact>
    Sub SolvingAndSwitchingModuleOpenTheirMenusAndTypeNothing()
        Ui.Run(Sub()
                   Dim main = pom.My.MyProject.Forms.results
                   NewProblem("Forecasting", "Time Series Analysis", 3)
                   Enter({10}, {12}, {14})
                   Solve()   ' a first solve, and back to the data
                   Application.DoEvents()
                   ' Closing SOLUTIONS here lets the Opened handler see it open again on the
                   ' second solve.
                   main.WINDOWtsm.HideDropDown()
                   main.EDITDATAtsm.PerformClick()
                   dataHasBeenModified = False   ' as after a save
                   ' Joins every cell's value with a bar, so a single string comparison catches a
                   ' change anywhere in the grid.
                   Dim cells = Function() String.Join("|", dataform.Problem.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).Select(Function(c) CStr(c.Value)))
                   Dim before = cells()
                   ' Each menu drops down once; SOLUTIONS is still open once the solve's window
                   ' messages have run.
                   Dim opened As New List(Of String)
                   Dim note As EventHandler = Sub(menu, e) opened.Add(CType(menu, ToolStripDropDown).OwnerItem.Name)
                   AddHandler main.WINDOWtsm.DropDown.Opened, note
                   AddHandler main.FileTSM.DropDown.Opened, note
                   Try
                       Solve()
                       Application.DoEvents()
                       Assert.True(main.WINDOWtsm.DropDown.Visible)
                       MenuItem(main.MODULEtsm, "Inventory").PerformClick()
                       Application.DoEvents()
                   Finally
                       RemoveHandler main.WINDOWtsm.DropDown.Opened, note
                       RemoveHandler main.FileTSM.DropDown.Opened, note
                       main.FileTSM.HideDropDown()
                   End Try
                   Assert.Equal({"WINDOWtsm", "FileTSM"}, opened)   ' SOLUTIONS after the solve, FILE after the switch
                   Assert.Equal(before, cells())
                   Assert.False(dataHasBeenModified)
               End Sub)
    End Sub
End Class
