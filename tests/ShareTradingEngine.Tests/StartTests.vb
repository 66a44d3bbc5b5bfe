''' <summary>
''' Saves settings and a portfolio with SaveConfig, resets the main window's default instance, and
''' checks that the newly loaded window reads them all back and fills the grid.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub SavedSettingsAndPortfolioComeBackWhenTheWindowLoadsAgain()
        UiThread.Run(Async Function()
                         With Main
                             .Show()
                             .APIKey = "key-123"
                             .APIProvider = "AlphaVantage"
                             .maxDailyRequests = 500
                             .MyPortfolio.Clear()
                             .MyPortfolio.Add("Apple,AAPL.us")
                             .MyPortfolio.Add("Telstra,TLS.ax")
                             .SaveConfig()
                         End With
                         ' Setting the default instance to Nothing makes the next Main access
                         ' build a new window, which loads from the saved config.
                         Global.ShareTradingEngine.My.MyProject.Forms.TradingEngine = Nothing
                         Main.Show()
                         Assert.Equal("key-123", Main.APIKey)
                         Assert.Equal("AlphaVantage", Main.APIProvider)
                         Assert.Equal(500, Main.maxDailyRequests)
                         ' The hourly limit is not set here, yet the reloaded value is expected to
                         ' be 50.
                         Assert.Equal(50, Main.maxHourlyRequests)
                         Assert.Equal({"Apple,AAPL.us", "Telstra,TLS.ax"}, Main.MyPortfolio)
                         Assert.Equal(2, Main.Dgv_Portfolio.Rows.Count)
                         Assert.Equal("TLS.ax", Main.Dgv_Portfolio.Rows(1).Cells(1).Value)
                     End Function)
    End Sub
End Class
