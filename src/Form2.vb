''' <summary>
''' Builds the API-key dialog entirely in code and hands the entered key to TradingEngine.
''' GetAccessKey stores the URL, makes the form a fixed-size topmost window centred on the primary
''' screen's working area, and then calls SetupUserInterface. SetupUserInterface reads New_Url, so
''' it must run after the URL is stored. Save stays disabled until the text box holds text. Saving
''' stores the key on TradingEngine, calls SaveConfig and disposes the form; Exit disposes it only
''' after a confirmation prompt.
''' </summary>
Public Class Form2
    Public DefaultLongPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & IO.Path.DirectorySeparatorChar & "SMA\"
    Public DefaultConfigPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & IO.Path.DirectorySeparatorChar & "SMA\"
    Public WithEvents lbl_GetKey As Label
    Public WithEvents Btn_Save As New Button
    Public WithEvents Btn_Exit As New Button
    Public WithEvents txt_APIKey As TextBox
    Public WithEvents lbl_ClickGetkey As Label
    Public WithEvents lbl_APIKey As Label
    Private APIKEY As String = "<API_KEY>"
    Public New_Url As String

    Public Sub GetAccessKey(url As String)
        New_Url = url
        With Me
            .Text = ("Get API Key")
            .ControlBox = False
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .TopMost = True
            ' This assignment replaces the FixedDialog style set two lines above, because the
            ' later assignment is the one that stays in effect.
            .FormBorderStyle = FormBorderStyle.FixedSingle
            .MaximizeBox = False
            .Size = New Size(270, 180)
            .Font = New Font("Segoe UI", 12, FontStyle.Bold)
            Dim screenSize As Rectangle = Screen.PrimaryScreen.WorkingArea
            .StartPosition = FormStartPosition.Manual
            ' Integer division centres the form; with a working width of 1920 and a form width of
            ' 270, Left becomes 960 - 135 = 825.
            .Left = (screenSize.Width \ 2) - (.Width \ 2)
            .Top = (screenSize.Height \ 2) - (.Height \ 2)
        End With
        SetupUserInterface()
    End Sub

    Public Sub SetupUserInterface()
        lbl_ClickGetkey = New Label With {
               .Left = 40, .Top = 20, .Width = 300, .Text = "Click link below to open Web Site."
           }
        lbl_ClickGetkey.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        lbl_GetKey = New Label With {
            .AutoSize = True, .Text = New_Url
            }
        lbl_GetKey.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        ' Centres the link under the instruction label by its preferred text width; with a width
        ' of 300 and a preferred width of 200, Left becomes 40 + 50 = 90.
        lbl_GetKey.Left = lbl_ClickGetkey.Left + (lbl_ClickGetkey.Width - lbl_GetKey.PreferredWidth) \ 2
        lbl_GetKey.Top = lbl_ClickGetkey.Top + lbl_ClickGetkey.Height + 5
        lbl_GetKey.ForeColor = Color.Blue
        lbl_GetKey.Cursor = Cursors.Hand
        lbl_GetKey.Font = New Font(lbl_GetKey.Font, FontStyle.Underline)

        ' The lambda reads New_Url when the link is clicked, and UseShellExecute hands the URL to
        ' the shell so it opens in the default handler.
        AddHandler lbl_GetKey.Click, Sub()
                                         Process.Start(New ProcessStartInfo(New_Url) With {.UseShellExecute = True})
                                     End Sub

        txt_APIKey = New TextBox() With {
            .Left = 30, .Top = 100, .Width = 300
            }
        txt_APIKey.AutoSize = True
        txt_APIKey.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        lbl_APIKey = New Label With {.Left = 30, .Top = 80, .Width = 300, .AutoSize = True, .Text = "Copy and Paste the API Key here"}
        lbl_APIKey.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        lbl_APIKey.Left = txt_APIKey.Left + (txt_APIKey.Width - lbl_APIKey.PreferredWidth) \ 2
        ' Places the text box 5 pixels below the label, which overrides the Top of 100 set in its
        ' initializer.
        txt_APIKey.Top = lbl_APIKey.Top + lbl_APIKey.Height + 5
        Btn_Exit = New Button() With {
               .Left = 30, .Top = 150
           }
        Btn_Exit.AutoSize = True
        Btn_Exit.BackColor = Color.Red
        Btn_Exit.Text = "Exit without Saving"
        Btn_Save = New Button() With {
       .Left = 207, .Top = 150
   }
        Btn_Save.AutoSize = True
        Btn_Save.BackColor = Color.LawnGreen
        Btn_Save.Text = "Save and  Exit"

        Me.Controls.Add(lbl_ClickGetkey)
        Me.Controls.Add(lbl_GetKey)
        Me.Controls.Add(txt_APIKey)
        Me.Controls.Add(lbl_APIKey)
        Me.Controls.Add(Btn_Save)
        Me.Controls.Add(Btn_Exit)

        AddHandler Btn_Save.Click, AddressOf Btn_Save_Clicked
        AddHandler Btn_Exit.Click, AddressOf Btn_Exit_Clicked
        AddHandler txt_APIKey.TextChanged, AddressOf txt_APIKey_Changed
        ' Save starts disabled, so a key can only be saved after something has been typed or
        ' pasted.
        Btn_Save.Enabled = False
        Btn_Exit.Enabled = True
        txt_APIKey.Focus()

    End Sub

    Public Sub txt_APIKey_Changed(sender As Object, e As EventArgs)
        ' Any non-empty text enables Save, and clearing the box disables it again.
        Btn_Save.Enabled = txt_APIKey.Text <> ""
        Btn_Save.Focus()
    End Sub

    Public Sub Btn_Exit_Clicked(sender As Object, e As EventArgs)
        Dim response = MsgBox("Are you sure", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Exit without saving.")
        ' Any answer except No disposes the form, and DefaultButton2 makes No the default answer.
        If response <> MsgBoxResult.No Then
            Me.Dispose()
        End If
    End Sub

    Public Sub Btn_Save_Clicked(sender As Object, e As EventArgs)
        ' The key is assigned before SaveConfig runs, so the saved configuration includes it.
        TradingEngine.APIKey = txt_APIKey.Text

        TradingEngine.SaveConfig()

        ' Dispose is queued with BeginInvoke, so it runs after this click handler returns instead
        ' of inside the button's own event.
        Me.BeginInvoke(Sub()
                           Me.Dispose()
                       End Sub)
    End Sub

End Class
