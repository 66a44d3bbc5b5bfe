Imports System.IO

Public Class TradingEngine
    Public APIKey As String = ""
    Public APIProvider As String = ""
    Public NewDataRequested As Boolean = False
    Public maxDailyRequests As Integer = 1000
    Public maxHourlyRequests As Integer = 50
    Public MyPortfolio As New List(Of String)
    Public ConfigFile As String = RootPath & "Config\TradingEngine.sys"

    Private Sub TradingEngine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadConfig()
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

    Public Sub ShowPortfolio()
        Dgv_Portfolio.Rows.Clear()
        For Each holding In MyPortfolio
            Dgv_Portfolio.Rows.Add(Split(holding, ","))
        Next
    End Sub

End Class
