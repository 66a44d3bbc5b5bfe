Public Class MainWindowTests
    <Fact>
    Public Sub HelpShowsTheChosenTextInThePanel()
        UiThread.Run(Async Function()
                         Fresh()
                         Assert.Equal(Txt_Panel4Text, Main.Txt_Panel.Text)
                         Main.Btn_Help.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Manual").PerformClick()
                         Assert.Equal(ShareTradingEngine.Text_Files.Manual(), Main.Txt_Panel.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub StatusShowsBothMarketsFromTheirTimeZones()
        UiThread.Run(Async Function()
                         Fresh()
                         Assert.Matches("· US market (open|closed) · AU market (open|closed)$", Main.Lbl_Status.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub ExitSavesTheConfigAndCloses()
        UiThread.Run(Async Function()
                         Fresh()
                         Dim window = Main
                         window.APIKey = "exit-key"
                         window.Btn_Exit.PerformClick()
                         Assert.Contains("APIKey=exit-key", File.ReadAllLines(window.ConfigFile))
                         Assert.True(window.IsDisposed)
                         Await Task.CompletedTask
                     End Function)
    End Sub
End Class
