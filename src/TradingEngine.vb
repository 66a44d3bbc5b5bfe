Public Class TradingEngine
    Public APIKey As String = ""
    Public APIProvider As String = ""
    Public NewDataRequested As Boolean = False
    Public maxDailyRequests As Integer = 1000
    Public maxHourlyRequests As Integer = 50
    Public MyPortfolio As New List(Of String)
    Public ConfigFile As String = RootPath & "Config\TradingEngine.sys"
    Private AnalysedHolding As String = ""

    Private Sub TradingEngine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AutoScaleFormToScreen(Me)
        Txt_Panel.Text = Txt_Panel4Text
        For Each helpText In GetType(Text_Files).GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.DeclaredOnly)
            Btn_Help.DropDownItems.Add(helpText.Name, Nothing, Sub() Txt_Panel.Text = helpText.Invoke(Nothing, Nothing))
        Next
        ToolStrip1.Items.Add(CreateSpacer("Right"))
        AddHandler ToolTip1.Draw, AddressOf ToolTip1_Draw
        ToolTip1.SetToolTip(Chk_Buy, Text_Files.BUY)
        ToolTip1.SetToolTip(Chk_MAS, Text_Files.MAS)
        LoadConfig()
        Lbl_Status.Text = CheckRegistration() &
            " · US market " & If(IsMarketClosed("USA"), "closed", "open") &
            " · AU market " & If(IsMarketClosed("Australia"), "closed", "open")
    End Sub

    ''' <summary>
    ''' Reads Registration.sys (a first run starts the 90-day trial) and returns the status to show.
    ''' Once the trial has run out on an unregistered copy, the registration form opens and Load
    ''' Data stays disabled.
    ''' </summary>
    Private Function CheckRegistration() As String
        If RegisterProgram.LoadRegistrationData() Then Return "Registered"
        If RegisterProgram.DaysToRegister <= 0 Then
            Btn_LoadData.Enabled = False
            RegisterProgram.ShowRegForm()
        End If
        Return "Trial: " & RegisterProgram.DaysToRegister & " days left"
    End Function

    Private Sub Btn_Exit_Click(sender As Object, e As EventArgs) Handles Btn_Exit.Click
        SaveConfig()
        Close()
    End Sub

    Private Sub Btn_Register_Click(sender As Object, e As EventArgs) Handles Btn_Register.Click
        RegisterProgram.ShowRegForm()
    End Sub

    ''' <summary>
    ''' Reads the Name=Value lines written by SaveConfig. No file yet leaves the defaults.
    ''' </summary>
    Public Sub LoadConfig()
        If Not File.Exists(ConfigFile) Then Exit Sub
        MyPortfolio.Clear()
        For Each line In File.ReadAllLines(ConfigFile)
            Dim x As Integer = InStr(line, "=")
            If x = 0 Then Continue For
            Dim value As String = Mid(line, x + 1)
            Select Case Mid(line, 1, x - 1)
                Case "APIKey" : APIKey = value
                Case "APIProvider" : APIProvider = value
                Case "NewDataRequested" : NewDataRequested = CBool(value)
                Case "maxDailyRequests" : maxDailyRequests = CInt(value)
                Case "maxHourlyRequests" : maxHourlyRequests = CInt(value)
                Case "Portfolio" : MyPortfolio.Add(value)
            End Select
        Next
        ShowPortfolio()
    End Sub

    ''' <summary>
    ''' Writes the settings one Name=Value line each, then one Portfolio=Company,Ticker line per
    ''' holding.
    ''' </summary>
    Public Sub SaveConfig()
        CheckFolderExists(ConfigFile)
        Dim lines As New List(Of String) From {
            "APIKey=" & APIKey,
            "APIProvider=" & APIProvider,
            "NewDataRequested=" & NewDataRequested,
            "maxDailyRequests=" & maxDailyRequests,
            "maxHourlyRequests=" & maxHourlyRequests
        }
        For Each holding In MyPortfolio
            lines.Add("Portfolio=" & holding)
        Next
        File.WriteAllLines(ConfigFile, lines)
    End Sub

    ''' <summary>
    ''' Share Portfolio: shows the region and company lists; Confirm adds the picked company.
    ''' </summary>
    Private Sub Btn_Portfolio_Click(sender As Object, e As EventArgs) Handles Btn_Portfolio.Click
        Cmb_Region.DataSource = Markets.Keys.ToList()
        Grp_AddCompany.Visible = True
        Grp_AddCompany.BringToFront()
    End Sub

    Private Sub Cmb_Region_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cmb_Region.SelectedIndexChanged
        Cmb_Company.DataSource = Markets(Cmb_Region.Text).Item1.Keys.ToList()
    End Sub

    ''' <summary>
    ''' On Yes the holding joins the portfolio and gets a data file holding only the header line,
    ''' which ProcessQueue needs before it downloads the prices.
    ''' </summary>
    Private Sub Btn_Confirm_Click(sender As Object, e As EventArgs) Handles Btn_Confirm.Click
        Dim company As String = Cmb_Company.Text
        If MsgBox("Add " & company & " to the Portfolio?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Share Portfolio") = MsgBoxResult.Yes AndAlso company <> "" Then
            MyPortfolio.Add(company & "," & Markets(Cmb_Region.Text).Item1(company))
            ShowPortfolio()
            SaveConfig()
            Dim dataFile As String = Path.Combine(DataPath, company & ".csv")
            CheckFolderExists(dataFile)
            File.WriteAllText(dataFile, "Date,Open,High,Low,Close,Volume" & vbCrLf)
        End If
        Grp_AddCompany.Visible = False
    End Sub

    Private Sub Btn_APIKey_Click(sender As Object, e As EventArgs) Handles Btn_APIKey.Click
        If APIProvider = "AlphaVantage" Then
            Form2.GetAccessKey("https://www.alphavantage.co/support/#api-key")
        Else
            Form2.GetAccessKey("https://www.tiingo.com/account/api/token")
        End If
        Form2.Show()
    End Sub

    Private Async Sub Btn_LoadData_Click(sender As Object, e As EventArgs) Handles Btn_LoadData.Click
        Await ProcessQueue()
    End Sub

    ''' <summary>
    ''' The screen's DPI, read from the window's Graphics. ScaleChartFonts reads it, and Mono's
    ''' Control has no DeviceDpi.
    ''' </summary>
    Public Shadows ReadOnly Property DeviceDpi As Integer
        Get
            Using g As Graphics = CreateGraphics()
                Return CInt(g.DpiX)
            End Using
        End Get
    End Property

    Private Sub Dgv_Portfolio_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Dgv_Portfolio.CellMouseClick
        If e.Button = MouseButtons.Left AndAlso e.RowIndex >= 0 Then
            AnalysedHolding = MyPortfolio(e.RowIndex)
            ShowAnalysis()
        End If
    End Sub

    Private Sub Chk_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_Buy.CheckedChanged, Chk_MAS.CheckedChanged
        If AnalysedHolding <> "" Then ShowAnalysis()
    End Sub

    ''' <summary>
    ''' Analyses the holding from its data file (rows yyyy-MM-dd,open,high,low,close,volume as
    ''' ProcessQueue writes them): the indicators over the whole history, then the last 30 days
    ''' charted with their signals, and a summary with a suggestion in the text panel.
    ''' </summary>
    Private Sub ShowAnalysis()
        Dim holding As String() = Split(AnalysedHolding, ",")
        Dim dates As New List(Of String)
        Dim highValues As New List(Of Decimal), lowValues As New List(Of Decimal), closeValues As New List(Of Decimal)
        For Each row In File.ReadAllLines(Path.Combine(DataPath, holding(0) & ".csv"))
            Dim fields As String() = Split(row, ",")
            If fields.Length < 6 OrElse fields(0) = "Date" Then Continue For
            dates.Add(fields(0))
            highValues.Add(Decimal.Parse(fields(2), Globalization.CultureInfo.InvariantCulture))
            lowValues.Add(Decimal.Parse(fields(3), Globalization.CultureInfo.InvariantCulture))
            closeValues.Add(Decimal.Parse(fields(4), Globalization.CultureInfo.InvariantCulture))
        Next
        Chart1.Series.Clear()
        Chart1.ChartAreas.Clear()
        Chart1.Invalidate()
        If dates.Count < 30 Then
            Txt_Panel.Text = holding(0) & ": not enough price data yet (" & dates.Count & " days, 30 needed)." & vbCrLf &
                "Use Load Data to download a year of prices."
            Exit Sub
        End If
        Dim highs = ConvertListToSingle(highValues), lows = ConvertListToSingle(lowValues), closes = ConvertListToSingle(closeValues)
        Dim SMA7 = MovingAverage(closes, 7)
        Dim SMA30 = MovingAverage(closes, 30)
        Dim Slope = CalculateSlope(SMA7, 3)
        Dim ADX As New List(Of Single)
        Dim scores As New List(Of Integer)
        CalculateADX(highs, lows, 14, ADX, scores)
        For Each values In {highs, lows, closes, SMA7, SMA30, Slope, ADX}
            TrimList(values, 30)
        Next
        TrimList(scores, 30)
        TrimList(dates, 30)
        ' signals(k) belongs to day k + 1, so a leading None puts each signal on its day.
        Dim signals As New List(Of Integer) From {TradeSignal.None}
        signals.AddRange(GenerateSignals(SMA7, SMA30, Slope, ADX, scores).Select(Function(s) CInt(s)))

        ResetXAxis(Chart1.ChartAreas.Add("MAS"))
        AddLine("Close", "MAS", closes)
        AddLine("SMA7", "MAS", SMA7)
        AddLine("SMA30", "MAS", SMA30)
        If Chk_Buy.Checked Then AddSignalsToChart(Chart1, signals, highs, lows)
        If Chk_MAS.Checked Then
            ResetXAxis(Chart1.ChartAreas.Add("Slope"))
            AddLine("MAS", "Slope", Slope)
        End If
        ScaleChartFonts(Chart1)
        Set_lable_Format(Chart1)

        Dim lastTrade As Integer = signals.FindLastIndex(Function(s) s = TradeSignal.Buy OrElse s = TradeSignal.Sell)
        Dim suggestion As String = "Hold"
        If lastTrade >= 0 AndAlso Not signals.Skip(lastTrade + 1).Any(Function(s) s = TradeSignal.ExitBuy OrElse s = TradeSignal.ExitSell) Then
            suggestion = If(signals(lastTrade) = TradeSignal.Buy, "Buy", "Sell")
        End If
        Txt_Panel.Text = holding(0) & " (" & holding(1).Trim & ")" & vbCrLf &
            "Last date: " & dates(29) & "    Close: " & closes(29).ToString("N2") & vbCrLf &
            "SMA7: " & SMA7(29).ToString("N2") & "    SMA30: " & SMA30(29).ToString("N2") & vbCrLf &
            "ADX: " & ADX(29).ToString("N1") & vbCrLf &
            "Trend score: " & scores(29) & " (" & GetTrendState(scores(29), scores(28)).ToString & ")" & vbCrLf &
            "Suggestion: " & suggestion
    End Sub

    Private Sub AddLine(name As String, area As String, values As List(Of Single))
        Dim line As DataVisualization.Charting.Series = Chart1.Series.Add(name)
        line.ChartType = DataVisualization.Charting.SeriesChartType.Line
        line.ChartArea = area
        For day = 0 To values.Count - 1
            line.Points.AddXY(day, values(day))
        Next
    End Sub

    ''' <summary>
    ''' Simple moving average: each day averages the last period values, or all the values so far
    ''' while fewer than period days have passed.
    ''' </summary>
    Private Function MovingAverage(values As List(Of Single), period As Integer) As List(Of Single)
        Dim averages As New List(Of Single)
        For i = 0 To values.Count - 1
            Dim first As Integer = Math.Max(0, i - period + 1)
            averages.Add(values.Skip(first).Take(i - first + 1).Average())
        Next
        Return averages
    End Function

    ''' <summary>
    ''' ADX over period days as the Manual gives it (item 6), with the EMA of item 2 (K = 2 / (N + 1)):
    ''' +DI = 100 * EMA(High - PreviousHigh) and -DI = 100 * EMA(PreviousLow - Low), each move
    ''' counting only when positive and larger than the other, else 0; DX = 100 * |(+DI - -DI) /
    ''' (+DI + -DI)| and ADX = EMA(DX). The trend score is ADX where +DI >= -DI, else -ADX, rounded:
    ''' the signed score that GenerateSignals compares with +-30 and GetTrendState reads.
    ''' </summary>
    Private Sub CalculateADX(highs As List(Of Single), lows As List(Of Single), period As Integer, ADX As List(Of Single), scores As List(Of Integer))
        Dim K As Single = 2 / (period + 1)
        Dim plusDI, minusDI As Single
        For i = 0 To highs.Count - 1
            Dim upMove, downMove As Single
            If i > 0 Then
                upMove = highs(i) - highs(i - 1)
                downMove = lows(i - 1) - lows(i)
            End If
            Dim plusDM As Single = If(upMove > 0 AndAlso upMove > downMove, upMove, 0)
            Dim minusDM As Single = If(downMove > 0 AndAlso downMove > upMove, downMove, 0)
            plusDI = If(i = 0, 100 * plusDM, 100 * plusDM * K + plusDI * (1 - K))
            minusDI = If(i = 0, 100 * minusDM, 100 * minusDM * K + minusDI * (1 - K))
            Dim DX As Single = If(plusDI + minusDI = 0, 0, 100 * Math.Abs((plusDI - minusDI) / (plusDI + minusDI)))
            ADX.Add(If(i = 0, DX, DX * K + ADX(i - 1) * (1 - K)))
            scores.Add(CInt(Math.Round(If(plusDI >= minusDI, ADX(i), -ADX(i)))))
        Next
    End Sub

    Public Sub ShowPortfolio()
        Dgv_Portfolio.Rows.Clear()
        For Each holding In MyPortfolio
            Dgv_Portfolio.Rows.Add(Split(holding, ","))
        Next
    End Sub

End Class
