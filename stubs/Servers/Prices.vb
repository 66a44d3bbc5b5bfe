''' <summary>
''' Stand-in for the two price services (Tiingo and Alpha Vantage), which can't be reached here.
''' Serves on 127.0.0.1 the two requests ProcessQueue makes, from TICKER.csv files in a folder
''' (lines yyyy-MM-dd,open,high,low,close,volume), and refuses a key other than its own as the
''' real services do.
''' </summary>
Public Module Prices
    Private ApiKey As String
    Private DataFolder As String

    Public Sub Serve(port As Integer, key As String, folder As String)
        ApiKey = key
        DataFolder = folder
        Dim listener As New HttpListener
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"prices stand-in on 127.0.0.1:{port}")
        Do
            Dim context = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim query = context.Request.QueryString
        Dim parts = context.Request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim body As String
        If parts.Length = 4 AndAlso parts(0) = "tiingo" AndAlso parts(1) = "daily" AndAlso parts(3) = "prices" Then
            If query("token") <> ApiKey Then
                context.Response.StatusCode = 401
                body = "{""detail"": ""Invalid token.""}"
            Else
                ' Both startDate and endDate are required here: a missing one makes Date.Parse
                ' throw, and Serve then logs it and closes the response with status 200 and no
                ' body, whereas Tiingo answers without them.
                body = Tiingo(parts(2), Date.Parse(query("startDate"), CultureInfo.InvariantCulture), Date.Parse(query("endDate"), CultureInfo.InvariantCulture))
            End If
        ElseIf parts.Length = 1 AndAlso parts(0) = "query" AndAlso query("function") = "TIME_SERIES_DAILY" Then
            If query("apikey") <> ApiKey Then
                body = "{""Error Message"": ""the parameter apikey is invalid or missing.""}"
            Else
                body = AlphaVantage(query("symbol"))
            End If
        Else
            context.Response.StatusCode = 404
            body = "{""detail"": ""Not found.""}"
        End If
        context.Response.ContentType = "application/json"
        Dim bytes = Encoding.UTF8.GetBytes(body)
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>The ticker's rows, oldest first; none when the folder holds no file for it.</summary>
    Private Function ReadRows(ticker As String) As List(Of String())
        Dim file = Path.Combine(DataFolder, ticker.ToUpperInvariant & ".csv")
        Dim rows As New List(Of String())
        If ticker = "" OrElse Not IO.File.Exists(file) Then Return rows
        For Each line In IO.File.ReadAllLines(file)
            Dim fields = line.Split(","c)
            Dim day As Date
            If fields.Length = 6 AndAlso Date.TryParseExact(fields(0), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, day) Then rows.Add(fields)
        Next
        Return rows.OrderBy(Function(r) r(0)).ToList()
    End Function

    Private Function Tiingo(ticker As String, fromDate As Date, toDate As Date) As String
        Dim stream As New MemoryStream
        Using json As New Utf8JsonWriter(stream)
            json.WriteStartArray()
            ' An unknown ticker yields an empty array with status 200 here, where Tiingo answers
            ' 404.
            For Each r In ReadRows(ticker)
                Dim day = Date.ParseExact(r(0), "yyyy-MM-dd", CultureInfo.InvariantCulture)
                If day < fromDate OrElse day > toDate Then Continue For
                json.WriteStartObject()
                json.WriteString("date", r(0) & "T00:00:00.000Z")
                json.WriteNumber("open", Decimal.Parse(r(1), CultureInfo.InvariantCulture))
                json.WriteNumber("high", Decimal.Parse(r(2), CultureInfo.InvariantCulture))
                json.WriteNumber("low", Decimal.Parse(r(3), CultureInfo.InvariantCulture))
                json.WriteNumber("close", Decimal.Parse(r(4), CultureInfo.InvariantCulture))
                json.WriteNumber("volume", Long.Parse(r(5), CultureInfo.InvariantCulture))
                json.WriteEndObject()
            Next
            json.WriteEndArray()
        End Using
        Return Encoding.UTF8.GetString(stream.ToArray())
    End Function

    Private Function AlphaVantage(symbol As String) As String
        Dim rows = ReadRows(symbol)
        If rows.Count = 0 Then Return "{""Error Message"": ""Invalid API call. Please retry or visit the documentation for TIME_SERIES_DAILY.""}"
        rows.Reverse()
        Dim stream As New MemoryStream
        Using json As New Utf8JsonWriter(stream)
            json.WriteStartObject()
            json.WriteStartObject("Meta Data")
            json.WriteString("1. Information", "Daily Prices (open, high, low, close) and Volumes")
            json.WriteString("2. Symbol", symbol)
            json.WriteString("3. Last Refreshed", rows(0)(0))
            json.WriteString("4. Output Size", "Compact")
            json.WriteString("5. Time Zone", "US/Eastern")
            json.WriteEndObject()
            json.WriteStartObject("Time Series (Daily)")
            ' The outputsize parameter is ignored, so at most the 100 newest days come back even
            ' when Alpha Vantage would send the full history.
            For Each r In rows.Take(100)
                json.WriteStartObject(r(0))
                json.WriteString("1. open", r(1))
                json.WriteString("2. high", r(2))
                json.WriteString("3. low", r(3))
                json.WriteString("4. close", r(4))
                json.WriteString("5. volume", r(5))
                json.WriteEndObject()
            Next
            json.WriteEndObject()
            json.WriteEndObject()
        End Using
        Return Encoding.UTF8.GetString(stream.ToArray())
    End Function
End Module
