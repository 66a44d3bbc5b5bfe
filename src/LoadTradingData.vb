' Downloads about a year of daily prices for each portfolio entry from Tiingo or Alpha Vantage and
' saves them as CSV files named after the company under DataPath. ProcessQueue reads
' TradingEngine's portfolio lines, provider and key, and puts each company and its symbol into two
' queues that are dequeued together. For each symbol it runs ConvertSymbol, builds the provider
' URL, requests it and turns the JSON into date,open,high,low,close,volume rows. The rows are
' written to a .tmp file, which is then copied over the .csv. A loading form and a wait cursor
' stay up for the run, and each symbol ends with a pause whose length depends on the provider.
Imports System.IO
Imports System.Net.Http
Imports System.Text.Json

Module LoadTradingData
    Public RootPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & Path.DirectorySeparatorChar & "TradingEngine\"
    ''' <summary>
    ''' DataPath ends with a separator, so both Path.Combine and plain concatenation put files
    ''' inside it.
    ''' </summary>
    Public DataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & Path.DirectorySeparatorChar & "StockTrader\Data\"
    ' Base addresses of the price services; TIINGO_URL and ALPHAVANTAGE_URL point them elsewhere.
    Public TiingoUrl As String = If(Environment.GetEnvironmentVariable("TIINGO_URL"), "https://api.tiingo.com")
    Public AlphaVantageUrl As String = If(Environment.GetEnvironmentVariable("ALPHAVANTAGE_URL"), "https://www.alphavantage.co")
    ''' <summary>
    ''' Trims the symbol, and for Tiingo or AlphaVantage keeps only the part before the first dot.
    ''' Any other source gets back the trimmed symbol unchanged.
    ''' </summary>
    Public Function ConvertSymbol(symbl As String, source As String) As String
        symbl = symbl.Trim
        Select Case source
            Case "Stooq"
                'Stooq mostly uses plain tickers with exchange suffixes for non-US stocks.
                'Most just use BRK-B instead of BRK.B on Yahoo.
                'So generally leave as is
            Case "Tiingo", "AlphaVantage"
                ' InStr is 1-based and returns 0 when there is no dot. For "RDS.A" x is 4, and
                ' Mid(symbl, 1, 3) gives "RDS".
                Dim x As Integer = InStr(symbl, ".")
                If x > 0 Then symbl = Mid(symbl, 1, x - 1)
                'Convert SGA.TO to SGA or BP.L to BP
        End Select
        Return symbl
    End Function
    Public Async Function ProcessQueue() As Task(Of Boolean)
        'Request is to download a CSV file from Tiingo for each symbol in the portfolio DataGridView and save to the Data directory
        Dim ResponseText As String
        Dim tempText As New System.Text.StringBuilder
        ' This is a local copy, and it is set to True before the loop. The Tiingo branch's delete
        ' of the .tmp file therefore runs on every successful parse.
        Dim NewDataRequested As Boolean = TradingEngine.NewDataRequested
        Dim APIProvider As String = TradingEngine.APIProvider
        Dim APIKey As String = TradingEngine.APIKey
        ' An empty provider is replaced with Tiingo and saved through SaveConfig, so later runs
        ' start with the same default.
        If APIProvider = "" Then
            'If no API provider is selected, default to Tiingo
            TradingEngine.APIProvider = "Tiingo"
            APIProvider = TradingEngine.APIProvider
            TradingEngine.SaveConfig()
        End If
        Dim url As String
        Dim newFile As String
        Dim fromDate As Date = DateTime.Today.AddDays(-365)
        Dim toDate As Date = DateTime.Today
        Dim TmpFile As String
        Dim symbols As New Queue(Of String)
        Dim companies As New Queue(Of String)
        Dim requestCount As Integer
        Dim company As String
        Dim tickr As String = ""
        Dim line As String
        Dim response As HttpResponseMessage
        Dim delay As Integer
        Dim hasError As Boolean = False
        Dim dateString As String
        Dim openPrice As String
        Dim highPrice As String
        Dim lowPrice As String
        Dim closePrice As String
        Dim volume As String
        If requestCount >= TradingEngine.maxDailyRequests And TradingEngine.maxHourlyRequests <> 0 Then
            MessageBox.Show("Daily Request Limit Reached")
            Exit Function
        End If
        ' parts(0) becomes the file name and parts(1) the ticker. Enqueuing both in the same pass
        ' keeps the two queues in step.
        For Each line In TradingEngine.MyPortfolio
            Dim parts As String() = Split(line, ",")
            companies.Enqueue(parts(0))
            symbols.Enqueue(parts(1))
        Next
        TradingEngine.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the loading form appears and the first await
        ' is reached.
        Application.DoEvents()
        frmLoading.Show()
        NewDataRequested = True
        Using client As New HttpClient
            ' Every request made through this client carries the browser-style User-Agent header.
            client.DefaultRequestHeaders.Add("User-Agent", "Mozilla/5.0")

            While symbols.Count > 0
                company = companies.Dequeue
                Dim tmpSym As String = symbols.Dequeue
                tmpSym = tmpSym.Trim.ToUpper
                ' The company has already been dequeued at this point, so skipping a blank symbol
                ' still leaves the two queues aligned.
                If tmpSym = Nothing Or tmpSym = "" Then
                    Continue While
                End If
                tickr = ConvertSymbol(tmpSym, APIProvider)
                ' Both files use the company name, not the ticker, so two portfolio lines with the
                ' same company write to the same files.
                newFile = System.IO.Path.Combine(DataPath, company & ".csv")
                TmpFile = System.IO.Path.Combine(DataPath, company & ".tmp")

                ' skip symbols whose data file is empty
                Dim fileInfo As New FileInfo(newFile)
                If fileInfo.Exists AndAlso fileInfo.Length = 0 Then
                    Continue While
                End If
' Each provider switch jumps back here to rebuild the delay and url, with the saved key, for the same symbol
' before requesting again.
Reselect:
                ' This is the jump target for provider switches. It rebuilds the delay and url for
                ' the current tickr, using the APIKey read at the start whichever provider is
                ' active.
                If APIProvider = "AlphaVantage" Then
                    ' 12000 ms between calls works out to at most 60000 / 12000 = 5 calls per
                    ' minute.
                    delay = 12000 'Alpha Vantage has a limit of 5 calls per minute for free API keys
                    url = String.Format("{2}/query?function=TIME_SERIES_DAILY&symbol={0}&outputsize=compact&apikey={1}", tickr, APIKey, AlphaVantageUrl)
                ElseIf APIProvider = "Tiingo" Then
                    fromDate = DateTime.Today.AddDays(-365)
                    toDate = DateTime.Today
                    ' 1200 ms allows at most 50 calls per minute.
                    delay = 1200
                    url = String.Format("{4}/tiingo/daily/{0}/prices?startDate={1:yyyy-MM-dd}&endDate={2:yyyy-MM-dd}&token={3}",
                            tickr, fromDate, toDate, APIKey, TiingoUrl)
                End If
                If String.IsNullOrWhiteSpace(url) Then
                    Continue While
                End If
                requestCount += 1
                Try
                    response = Await client.GetAsync(url)
                    ' Answering Yes does not skip the symbol. The error body is still read and
                    ' goes through the checks below.
                    If Not response.IsSuccessStatusCode Then
                        If MsgBox("Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Error loading data for " & company) = MsgBoxResult.No Then
                            frmLoading.Close()
                            TradingEngine.Cursor = Cursors.Default
                            Exit Function
                        End If
                    End If
                    ResponseText = Await response.Content.ReadAsStringAsync()
                    ResponseText = ResponseText.Trim
                    ' When the body contains this notice, the run switches to Tiingo and repeats
                    ' the request for the same symbol.
                    If InStr(ResponseText, "We have detected your API key") Then
                        APIProvider = "Tiingo"
                        GoTo Reselect
                    End If
                    ' hasError is declared once, outside the symbol loop, and is never reset. So
                    ' at most one empty-response provider swap happens in a whole run, and that
                    ' swap stays in effect for the symbols after it.
                    If String.IsNullOrWhiteSpace(ResponseText) OrElse ResponseText.Trim = "[]" Then
                        If Not hasError Then
                            hasError = True
                            If APIProvider = "Tiingo" Then
                                APIProvider = "AlphaVantage"
                                GoTo Reselect
                            ElseIf APIProvider = "AlphaVantage" Then
                                APIProvider = "Tiingo"
                                GoTo Reselect
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' A failed request or read shows its message and moves to the next symbol
                    ' without the throttling delay.
                    MsgBox(ex.Message)
                    Continue While
                End Try
                Try
                    ' This check is repeated here because an empty body can still arrive after the
                    ' one allowed swap has been used.
                    If String.IsNullOrWhiteSpace(ResponseText) OrElse ResponseText.Trim = "[]" Then Continue While
                    ' Any body that contains "Error", such as a provider error message, is skipped
                    ' without parsing.
                    If ResponseText.Contains("Error") Then Continue While
                    'Note: Most free APIs only return about 100 days of data.
                    '      This impacts the number of data points for a 200-day moving average
                    '      Historical reports (e.g. last week) can only go back as far as the first data point
                    tempText.Clear()
                    Dim doc As JsonElement
                    If APIProvider = "AlphaVantage" Then
                        'Response: JSON
                        '{
                        '    "Meta Data": {
                        '        "1. Information": "Daily Prices (open, high, low, close) and Volumes",
                        '        "2. Symbol": "AMZN",
                        '        "3. Last Refreshed": "2024-02-13",
                        '        "4. Output Size": "Compact",
                        '        "5. Time Zone": "US/Eastern"
                        '    },
                        '    "Time Series (Daily)": {
                        '        "2024-02-13": {
                        '            "1. open": "175.6900",
                        '            "2. high": "177.8500",
                        '            "3. low": "174.2000",
                        '            "4. close": "176.5000",
                        '            "5. volume": "53086928"
                        '        },
                        '        "2024-02-12": {
                        '            "1. open": "174.9200",
                        '            "2. high": "178.0800",
                        '            "3. low": "174.8700",
                        '            "4. close": "175.4500",
                        '            "5. volume": "45315795"
                        '        }, . . .
                        '}
                        doc = JsonDocument.Parse(ResponseText).RootElement
                        Dim data As JsonElement = doc.GetProperty("Time Series (Daily)")

                        ' Reverse flips the order of the object's entries. With the newest-first
                        ' layout shown above, the rows come out oldest first.
                        For Each p In data.EnumerateObject.Reverse
                            dateString = p.Name
                            openPrice = p.Value.GetProperty("1. open").GetString
                            highPrice = p.Value.GetProperty("2. high").GetString
                            lowPrice = p.Value.GetProperty("3. low").GetString
                            closePrice = p.Value.GetProperty("4. close").GetString
                            volume = p.Value.GetProperty("5. volume").GetString

                            ' dateString is already a string, so the yyyy-MM-dd specifier has no
                            ' effect and the provider's date text is written as given.
                            tempText.AppendLine(String.Format("{0:yyyy-MM-dd},{1},{2},{3},{4},{5}", dateString, openPrice, highPrice, lowPrice, closePrice, volume))
                        Next
                        ' The old .tmp file is removed before writing, so the append below starts
                        ' from an empty file.
                        File.Delete(TmpFile)
                    ElseIf APIProvider = "Tiingo" Then
                        'Response: JSON
                        Using jsonTest As JsonDocument = JsonDocument.Parse(ResponseText)
                            doc = jsonTest.RootElement
                            For Each record In doc.EnumerateArray
                                ' AdjustToUniversal keeps the timestamp in UTC, so the calendar
                                ' date is not moved by the local time zone.
                                Dim recordDate As DateTime = DateTime.Parse(record.GetProperty("date").GetString(), Nothing, Globalization.DateTimeStyles.AdjustToUniversal)
                                Dim openValue As Decimal = record.GetProperty("open").GetDecimal
                                Dim highValue As Decimal = record.GetProperty("high").GetDecimal
                                Dim lowValue As Decimal = record.GetProperty("low").GetDecimal
                                Dim closeValue As Decimal = record.GetProperty("close").GetDecimal
                                Dim volumeValue As Long = record.GetProperty("volume").GetInt64
                                ' InvariantCulture makes decimals print with a dot, for example
                                ' 175.45. A culture that prints 175,45 would break the
                                ' comma-separated columns.
                                tempText.AppendLine(String.Format(Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd},{1},{2},{3},{4},{5}", recordDate, openValue, highValue,
                                         lowValue, closeValue, volumeValue))
                            Next
                            If NewDataRequested Then File.Delete(TmpFile)
                        End Using
                    End If
                    ' One row with a ten-character date and five values is already longer than 20
                    ' characters, so the file is only replaced when at least one row was parsed.
                    If tempText.Length > 20 Then
                        ' The .tmp file is created and closed first; the StreamWriter then opens
                        ' it in append mode.
                        If Not File.Exists(TmpFile) Then File.Create(TmpFile).Dispose()
                        Using fileStream As New StreamWriter(TmpFile, True)
                            fileStream.Write(tempText.ToString)
                            tempText.Clear()
                        End Using
                        ' File.Copy without an overwrite flag throws if the target exists, so the
                        ' old .csv is deleted first.
                        If File.Exists(newFile) Then
                            File.Delete(newFile)
                        End If
                        File.Copy(TmpFile, newFile)
                    End If
                    ' Wait between requests to avoid throttling
                    Await Task.Delay(delay)

                Catch ex As Exception
                    ' Any exception here, such as a missing JSON property or an unparsable value,
                    ' skips the delay and moves on to the next symbol.
                    MsgBox("Download failed for " & company)

                End Try
            End While
        End Using
        ' The cursor is restored and the loading form closed once the queue is empty. The "No"
        ' answer above does the same before it exits early.
        TradingEngine.Cursor = Cursors.Default
        frmLoading.Close()
    End Function
End Module
