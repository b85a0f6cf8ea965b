Public Class ForecastingTests
    <Fact>
    Sub MovingAverageForecastsTheMeanOfTheLastPeriods()
        Ui.Run(Sub()
                   NewProblem("Forecasting", "Time Series Analysis", 6)
                   Enter({10}, {12}, {14}, {16}, {18}, {20})
                   pom.My.MyProject.Forms.results.Combo1.SelectedIndex = 1   ' Moving Averages, 2 periods
                   Solve()
                   Assert.Equal("19", Shown("next period", 1))
                   Assert.Equal("3", Shown("MAD", 1))
                   Assert.Equal("9", Shown("MSE", 1))
               End Sub)
    End Sub
End Class
