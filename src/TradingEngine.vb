Public Class TradingEngine
    Public APIKey As String = ""
    Public APIProvider As String = ""
    Public NewDataRequested As Boolean = False
    Public maxDailyRequests As Integer = 1000
    Public maxHourlyRequests As Integer = 50
    Public MyPortfolio As New List(Of String)
    Public ConfigFile As String = RootPath & "Config\TradingEngine.sys"

    Private Sub TradingEngine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AutoScaleFormToScreen(Me)
        Txt_Panel.Text = Txt_Panel4Text
        For Each helpText In GetType(Text_Files).GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.DeclaredOnly)
            Btn_Help.DropDownItems.Add(helpText.Name, Nothing, Sub() Txt_Panel.Text = helpText.Invoke(Nothing, Nothing))
        Next
        ToolStrip1.Items.Add(CreateSpacer("Right"))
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

    Public Sub ShowPortfolio()
        Dgv_Portfolio.Rows.Clear()
        For Each holding In MyPortfolio
            Dgv_Portfolio.Rows.Add(Split(holding, ","))
        Next
    End Sub

End Class
