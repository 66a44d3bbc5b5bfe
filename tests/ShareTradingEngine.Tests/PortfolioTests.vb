''' <summary>
''' Tests the portfolio, the API key form, data loading and symbol conversion against stub services.
''' The LoadData helper adds two holdings with data files that hold only a header, sets the key,
''' clicks Load Data and waits for the cursor to return to Default, which marks the end of the load.
''' The stub key and the folder of stub prices come from the environment variables STUB_API_KEY and
''' STUB_PRICES.
''' </summary>
Public Class PortfolioTests
    ''' <summary>
    ''' This key is accepted by the stub data service. If the variable is unset it is Nothing.
    ''' </summary>
    Private Shared ReadOnly StubKey As String = Environment.GetEnvironmentVariable("STUB_API_KEY")

    Private Shared Function DataFile(company As String) As String
        ' Each company has one CSV under DataPath, named after the company: "Telstra" gives
        ' DataPath\Telstra.csv.
        Return Path.Combine(DataPath, company & ".csv")
    End Function

    <Fact>
    Public Sub ShareportfolioAddsThePickedCompanyWithItsDataFile()
        UiThread.Run(Async Function()
                         Fresh()
                         Main.Btn_Portfolio.PerformClick()
                         Main.Cmb_Region.SelectedItem = "AUS"
                         Main.Cmb_Company.SelectedItem = "Telstra"
                         ' Queues Yes for the next message box, which the UI thread's timer
                         ' answers when Confirm is pressed.
                         Answer(DialogResult.Yes)
                         Main.Btn_Confirm.PerformClick()
                         ' Holdings are stored as "Name,Symbol". The new company's data file
                         ' starts with only the header row.
                         Assert.Equal({"Telstra,TLS.ax"}, Main.MyPortfolio)
                         Assert.Equal("Telstra", Main.Dgv_Portfolio.Rows(0).Cells(0).Value)
                         Assert.Contains("Portfolio=Telstra,TLS.ax", File.ReadAllLines(Main.ConfigFile))
                         Assert.Equal({"Date,Open,High,Low,Close,Volume"}, File.ReadAllLines(DataFile("Telstra")))
                         Main.Btn_Portfolio.PerformClick()
                         Main.Cmb_Region.SelectedItem = "NZ"
                         Main.Cmb_Company.SelectedItem = "Air New Zealand"
                         Answer(DialogResult.Yes)
                         Main.Btn_Confirm.PerformClick()
                         ' The second holding fills grid row 1, and column 1 holds its symbol.
                         Assert.Equal("AIR.nz", Main.Dgv_Portfolio.Rows(1).Cells(1).Value)
                         ' A region with no companies: confirming adds nothing.
                         Main.Btn_Portfolio.PerformClick()
                         ' No company is picked for this region, so the count stays at 2 after
                         ' Confirm.
                         Main.Cmb_Region.SelectedItem = "CAN"
                         Answer(DialogResult.Yes)
                         Main.Btn_Confirm.PerformClick()
                         Assert.Equal(2, Main.MyPortfolio.Count)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub ApiKeySaveWritesTheKeyIntoTheConfigFile()
        UiThread.Run(Async Function()
                         Fresh()
                         Main.Btn_APIKey.PerformClick()
                         Dim keyForm = Global.ShareTradingEngine.My.MyProject.Forms.Form2
                         Assert.Equal("https://www.tiingo.com/account/api/token", keyForm.lbl_GetKey.Text)
                         keyForm.txt_APIKey.Text = "my-key"
                         keyForm.Btn_Save.PerformClick()
                         Assert.Contains("APIKey=my-key", File.ReadAllLines(Main.ConfigFile))
                         Await Task.CompletedTask
                     End Function)
    End Sub

    Private Shared Async Function LoadData(key As String) As Task
        Fresh()
        For Each holding In {"Apple,AAPL.us", "Tesla,TSLA.us"}
            Main.MyPortfolio.Add(holding)
            ' The company name is the text before the comma: "Apple,AAPL.us" gives "Apple".
            Dim company = Split(holding, ",")(0)
            ' Fresh deleted DataPath, so CheckFolderExists is called before each file is written.
            CheckFolderExists(DataFile(company))
            File.WriteAllText(DataFile(company), "Date,Open,High,Low,Close,Volume" & vbCrLf)
        Next
        Main.APIKey = key
        Main.Btn_LoadData.PerformClick()
        ' WaitFor polls every 50 ms up to 600 times, about 30 s, before it throws.
        Await WaitFor(Function() Main.Cursor Is Cursors.Default)
    End Function

    <Fact>
    Public Sub LoadDataWritesTheStandInsPricesForTheLastYear()
        UiThread.Run(Async Function()
                         Await LoadData(StubKey)
                         ' Keeps the stub rows whose text sorts at or after the date one year ago.
                         ' This works because each row starts with yyyy-MM-dd. The header
                         ' "Date,..." sorts after any digit, so it is kept too.
                         Dim expected = File.ReadAllLines(Path.Combine(Environment.GetEnvironmentVariable("STUB_PRICES"), "AAPL.csv")).
                             Where(Function(l) l >= Today.AddDays(-365).ToString("yyyy-MM-dd")).ToArray()
                         ' Guards against a stub file too short to prove that a year of prices was
                         ' written.
                         Assert.True(expected.Length > 200)
                         Assert.Equal(expected, File.ReadAllLines(DataFile("Apple")))
                         ' Tesla's file is expected to be left with only its header after this
                         ' load.
                         Assert.Equal({"Date,Open,High,Low,Close,Volume"}, File.ReadAllLines(DataFile("Tesla")))
                         Assert.Equal("Tiingo", Main.APIProvider)
                         ' A holding whose data file is gone is fetched again, with points as decimal
                         ' separators under a culture that writes commas.
                         File.Delete(DataFile("Apple"))
                         Dim culture = Thread.CurrentThread.CurrentCulture
                         ' de-DE formats decimals with commas. Because the file must match the
                         ' stub exactly, the values written must still use points.
                         Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                         Try
                             Main.Btn_LoadData.PerformClick()
                             Await WaitFor(Function() Main.Cursor Is Cursors.Default)
                         Finally
                             ' Restoring the culture in Finally means later tests run under the
                             ' original culture even if the load or the wait throws.
                             Thread.CurrentThread.CurrentCulture = culture
                         End Try
                         Assert.Equal(expected, File.ReadAllLines(DataFile("Apple")))
                     End Function)
    End Sub

    <Fact>
    Public Sub LoadDataWithAWrongKeyLeavesTheFilesAsTheyWere()
        UiThread.Run(Async Function()
                         ' Queues four answers, used in order by the next four message boxes: Yes,
                         ' OK, Yes, OK.
                         Answer(DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
                         Await LoadData("wrong-key")
                         Assert.Equal({"Date,Open,High,Low,Close,Volume"}, File.ReadAllLines(DataFile("Apple")))
                         Assert.Equal({"Date,Open,High,Low,Close,Volume"}, File.ReadAllLines(DataFile("Tesla")))
                         ' Shown holds "title: message" for each message box the timer answered.
                         Assert.Contains(Shown, Function(m) m.Contains("Download failed for Apple"))
                     End Function)
    End Sub

    ''' <summary>
    ''' The cases show that input is trimmed for every source. Only Tiingo and AlphaVantage drop the
    ''' suffix: " SGA.TO " with Tiingo gives "SGA", while " BRK-B.us " with Stooq gives "BRK-B.us".
    ''' </summary>
    <Theory>
    <InlineData(" SGA.TO ", "Tiingo", "SGA")>
    <InlineData("BP.L", "AlphaVantage", "BP")>
    <InlineData("AAPL", "Tiingo", "AAPL")>
    <InlineData(" BRK-B.us ", "Stooq", "BRK-B.us")>
    <InlineData("BHP.ax ", "Other", "BHP.ax")>
    Public Sub ConvertSymbolDropsTheSuffixOnlyForTiingoAndAlphaVantage(symbl As String, source As String, expected As String)
        Assert.Equal(expected, ConvertSymbol(symbl, source))
    End Sub
End Class
