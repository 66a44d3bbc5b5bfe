''' <summary>
''' Tests the main window through the shared UI thread: each body runs inside UiThread.Run and
''' usually starts with Fresh, which deletes the saved folders and shows a newly loaded main window.
''' The tests then click the window's buttons or menu items and check the panel text, the status
''' label, font sizes and the config file.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub HelpShowsTheChosenTextInThePanel()
        UiThread.Run(Async Function()
                         Fresh()
                         Assert.Equal(Txt_Panel4Text, Main.Txt_Panel.Text)
                         ' Finds the Help drop-down item whose text is "Manual" and clicks it;
                         ' First throws if no item has that text, so the test fails if the menu
                         ' changes.
                         Main.Btn_Help.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Manual").PerformClick()
                         Assert.Equal(ShareTradingEngine.Text_Files.Manual(), Main.Txt_Panel.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub StatusShowsBothMarketsFromTheirTimeZones()
        UiThread.Run(Async Function()
                         Fresh()
                         ' Each market part may read open or closed, so the pattern passes at any
                         ' time of day; the $ requires the AU part to end the label.
                         Assert.Matches("· US market (open|closed) · AU market (open|closed)$", Main.Lbl_Status.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub ScalingToTheScreenScalesEachFontOnce()
        UiThread.Run(Async Function()
                         ' The window as designed, scaled as at a start on a screen of twice its size.
                         Dim window As New ShareTradingEngine.TradingEngine
                         ' Sizes are read before scaling, so each expectation is exactly twice the
                         ' designed size. The tool strip has its own font, so it is tracked apart
                         ' from the form's font.
                         Dim formSize = window.Font.Size, stripSize = window.ToolStrip1.Font.Size
                         AutoScale_FormToScreen(window, 2)
                         Assert.Equal(formSize * 2, window.Font.Size)
                         ' A factor of 2 applied twice would give four times the size, so equality
                         ' with twice the size shows that child controls are not scaled again
                         ' through their parent.
                         Assert.Equal(formSize * 2, window.Cmb_Region.Font.Size)
                         Assert.Equal(formSize * 2, window.Dgv_Portfolio.ColumnHeadersDefaultCellStyle.Font.Size)
                         Assert.Equal(stripSize * 2, window.ToolStrip1.Font.Size)
                         Assert.Equal(stripSize * 2, window.Btn_Help.Font.Size)
                         window.Dispose()
                         ' The Help menu's items, added at load, follow the strip.
                         Fresh()
                         stripSize = Main.ToolStrip1.Font.Size
                         AutoScale_FormToScreen(Main, 2)
                         ' The drop-down items only exist after load, so they are checked on Main
                         ' after Fresh rather than on the window built from the designer.
                         Assert.Equal(stripSize * 2, Main.Btn_Help.DropDownItems(0).Font.Size)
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
                         ' ReadAllLines with Contains needs a whole line equal to
                         ' "APIKey=exit-key", not just a substring.
                         Assert.Contains("APIKey=exit-key", File.ReadAllLines(window.ConfigFile))
                         Assert.True(window.IsDisposed)
                         Await Task.CompletedTask
                     End Function)
    End Sub
End Class
