Imports System.Windows.Forms.DataVisualization.Charting

Public Class AnalysisTests
    ''' <summary>
    ''' Writes the holding's data file (a fall of 1 a day, then a rise of 4 a day) and left-clicks
    ''' its portfolio row.
    ''' </summary>
    Private Shared Sub Analyse(fallDays As Integer, riseDays As Integer)
        Fresh()
        Dim rows As New List(Of String) From {"Date,Open,High,Low,Close,Volume"}
        For day = 0 To fallDays + riseDays - 1
            ' Close falls 1 a day from 100, then rises 4 a day: with 60 falling days, day 59
            ' closes at 41 and day 60 at 44.
            Dim close As Integer = If(day < fallDays, 100 - day, 100 - fallDays + 4 * (day - fallDays + 1))
            rows.Add(String.Format("{0:yyyy-MM-dd},{1},{2}.5,{3}.5,{1},1000", #2026-01-01#.AddDays(day), close, close, close - 1))
        Next
        Dim dataFile = Path.Combine(DataPath, "Trend Co.csv")
        CheckFolderExists(dataFile)
        File.WriteAllLines(dataFile, rows)
        Main.MyPortfolio.Add("Trend Co,TRND.us")
        Main.ShowPortfolio()
        ' OnCellMouseClick is protected, so reflection raises CellMouseClick for row 0 with the
        ' left button; the form analyses MyPortfolio(0), which is this holding only if the
        ' portfolio was empty before the Add.
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(Main.Dgv_Portfolio, {New DataGridViewCellMouseEventArgs(0, 0, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
    End Sub

    <Fact>
    Public Sub ClickingAHoldingChartsItsBuyAndSuggestsBuy()
        UiThread.Run(Async Function()
                         Analyse(60, 12)
                         ' Single fails unless exactly one mark was drawn, so the 30 charted days
                         ' must hold exactly one Buy or Sell.
                         Dim buy = Main.Chart1.Series("Signals").Points.Single()
                         Assert.Equal("▲", buy.Label)
                         ' Of 72 days, ShowAnalysis charts days 42 to 71, so x 24 is day 66, the
                         ' seventh day of the rise.
                         Assert.Equal(24, buy.XValue)
                         Assert.Equal(30, Main.Chart1.Series("Close").Points.Count)
                         ' The Signals series and the Slope area appear only when Chk_Buy and
                         ' Chk_MAS are checked, so this test needs both on from the start.
                         Assert.Equal("Slope", Main.Chart1.Series("MAS").ChartArea)
                         Assert.Contains("Last date: 2026-03-13", Main.Txt_Panel.Text)
                         Assert.EndsWith("Suggestion: Buy", Main.Txt_Panel.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub FewerThan30DaysSaysThereIsNotEnoughData()
        UiThread.Run(Async Function()
                         ' That is 29 days of rows, one short of the 30 that ShowAnalysis needs,
                         ' so it stops after clearing the chart.
                         Analyse(20, 9)
                         Assert.Contains("not enough price data", Main.Txt_Panel.Text)
                         Assert.Equal(-1, Main.Chart1.Series.IndexOf("Signals"))
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Theory>
    <InlineData(New Single() {-0.5F, 0.4F}, 25.0F, New Integer() {40, 45}, "Buy")>
    <InlineData(New Single() {-0.5F, 0F, 0.4F}, 25.0F, New Integer() {40, 45, 50}, "None None")>
    <InlineData(New Single() {-0.5F, 0.4F}, 20.0F, New Integer() {40, 45}, "None")>
    <InlineData(New Single() {-0.5F, 0.4F}, 25.0F, New Integer() {25, 30}, "None")>
    <InlineData(New Single() {0.5F, -0.4F}, 25.0F, New Integer() {-40, -45}, "Sell")>
    <InlineData(New Single() {-1.0F, -0.5F, 0.4F}, 25.0F, New Integer() {40, 45, 45}, "None ExitBuy")>
    <InlineData(New Single() {1.0F, 1.0F}, 25.0F, New Integer() {45, 40}, "None")>
    Public Sub GenerateSignalsNeedsAStrictCrossAStrongTrendAndLetsAnExitWin(diffs As Single(), adx As Single, scores As Integer(), expected As String)
        ' SMA30 is 0 and the slope follows the cross, so SMA7 is the difference.
        Dim slope = diffs.Select(Function(d) Math.Sign(d) * 1.0F).ToList()
        ' One signal comes back per pair of neighbouring days, so two days give one word; going by
        ' these cases, a zero difference is no cross, and an ADX of 20 or a score of 30 is too
        ' weak.
        Dim signals = GenerateSignals(diffs.ToList(), diffs.Select(Function(d) 0F).ToList(), slope,
                                      diffs.Select(Function(d) adx).ToList(), scores.ToList())
        Assert.Equal(expected, String.Join(" ", signals))
    End Sub

    <Theory>
    <InlineData(40, 35, "StrongUp")>
    <InlineData(40, 40, "WeakUp")>
    <InlineData(-10, -5, "StrongDown")>
    <InlineData(-5, -10, "WeakDown")>
    Public Sub GetTrendStateReadsSignAndChange(curr As Single, prev As Single, expected As String)
        ' Going by these cases, the sign of curr picks up or down, and the state is strong only
        ' when its size grew strictly since prev.
        Assert.Equal(expected, GetTrendState(curr, prev).ToString)
    End Sub

    <Fact>
    Public Sub CalculateSlopeAveragesTheChangeOverThePeriod()
        ' Each value is the change over 2 steps divided by 2, as in (13 - 10) / 2 = 1.5; the first
        ' 2 have no full window and give 0.
        Assert.Equal({0F, 0F, 1.5F, 2.5F}, CalculateSlope(New List(Of Single) From {10, 11, 13, 16}, 2))
    End Sub

    <Fact>
    Public Sub AddSignalsToChartMarksBuysAndSellsAboveTheBar()
        Dim chart As New Chart
        ' Without a chart area named MAS, no series is added.
        AddSignalsToChart(chart, New List(Of Integer) From {1, 0, 1, -1}, New List(Of Single) From {10, 10, 10, 10}, New List(Of Single) From {8, 8, 8, 8})
        Assert.Empty(chart.Series)
        chart.ChartAreas.Add("MAS")
        AddSignalsToChart(chart, New List(Of Integer) From {1, 2, 0, -1}, New List(Of Single) From {10, 10, 10, 10}, New List(Of Single) From {8, 8, 8, 8})
        Dim marks = chart.Series("Signals").Points.Select(Function(p) $"{p.XValue}:{p.YValues(0):0.0}:{p.Label}")
        ' Codes 2 and 0 get no mark; the Buy at index 0 sits at 10.4 and the Sell at index 3 at
        ' 12.4, both above the high of 10.
        Assert.Equal({"0:10.4:▲", "3:12.4:▼"}, marks)
    End Sub

    <Fact>
    Public Sub SetLableFormatSetsEachAreasFormatBySeriesName()
        UiThread.Run(Async Function()
                         Dim chart As New Chart
                         For Each name In {"SMA7", "MAS", "Volume"}
                             chart.ChartAreas.Add(name & "Area")
                             chart.Series.Add(name).ChartArea = name & "Area"
                         Next
                         Set_lable_Format(chart)
                         Assert.Empty(Shown)
                         ' Each area takes its format from the name of the series in it: SMA7
                         ' gives N2, MAS gives N3 and Volume gives N0.
                         Assert.Equal({"N2", "N3", "N0"}, chart.ChartAreas.Select(Function(a) a.AxisY.LabelStyle.Format))
                         Await Task.CompletedTask
                     End Function)
    End Sub
End Class
