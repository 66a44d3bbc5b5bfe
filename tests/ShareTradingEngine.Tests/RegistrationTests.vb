''' <summary>
''' Tests the trial period and registration. Registration returns the RegisterProgram default
''' instance, which Reopen resets so the next start builds a new one. EnterDetails fills the name
''' and email boxes, raises Enter on the email box and returns the Send button. Sent mail is checked
''' as files that appear in the STUB_OUTBOX folder.
''' </summary>
Public Class RegistrationTests
    Private Shared ReadOnly Outbox As String = Environment.GetEnvironmentVariable("STUB_OUTBOX")

    Private Shared ReadOnly Property Registration As ShareTradingEngine.RegisterProgram
        Get
            Return Global.ShareTradingEngine.My.MyProject.Forms.RegisterProgram
        End Get
    End Property

    ''' <summary>Opens Register, types the name and email, and presses Enter in the email box.</summary>
    Private Shared Function EnterDetails(name As String, email As String) As Button
        Main.Btn_Register.PerformClick()
        ' Relies on the order of the form's text boxes: index 0 is the name and index 6 is the
        ' email.
        Dim boxes = Registration.Controls.OfType(Of TextBox).ToList()
        boxes(0).Text = name
        boxes(6).Text = email
        ' OnKeyUp is protected, so reflection raises KeyUp on the email box as if Enter had been
        ' released there.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(boxes(6), {New KeyEventArgs(Keys.Enter)})
        Return Registration.Controls.OfType(Of Button).First(Function(b) b.Text = "Send")
    End Function

    <Fact>
    Public Sub FirstRunStartsA90DayTrial()
        UiThread.Run(Async Function()
                         Fresh()
                         Assert.StartsWith("Trial: 90 days left ·", Main.Lbl_Status.Text)
                         ' On a first run the registration file starts with a key field of
                         ' "Trial".
                         Assert.StartsWith("Trial,", File.ReadAllText(Registration.RegistrationPath))
                         Assert.True(Main.Btn_LoadData.Enabled)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Theory>
    <InlineData("Trial", 91)>
    <InlineData("ABCD", 0)>
    Public Sub UnregisteredPastTheTrialKeepsLoadDataDisabled(key As String, daysAgo As Integer)
        UiThread.Run(Async Function()
                         Fresh()
                         ' Writes key, start date, business name, empty fields and email. The case
                         ' "Trial" with 91 days ago is one day past the 90-day trial. The case
                         ' "ABCD" with today's date also leaves Load Data disabled.
                         File.WriteAllText(Registration.RegistrationPath, key & "," & Today.AddDays(-daysAgo) & ",Acme Trading,,,,,,owner@acme.example")
                         ' Reopen makes the window read this file again, as it does at load.
                         Reopen()
                         Assert.False(Main.Btn_LoadData.Enabled)
                         Assert.True(Registration.Visible)
                         Assert.StartsWith("Trial:", Main.Lbl_Status.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub SendMailsTheKeyToTheUserAndTheBusinessAndRegistersTheNextStart()
        UiThread.Run(Async Function()
                         Fresh()
                         ' Snapshots the outbox so that only mails written by this Send are
                         ' counted.
                         Dim before = Directory.GetFiles(Outbox)
                         Dim send = EnterDetails("Acme Trading", "owner@acme.example")
                         Assert.True(send.Visible)
                         Answer(DialogResult.OK)
                         send.PerformClick()
                         ' The registration key is the first comma-separated field of the file
                         ' after sending.
                         Dim key = Split(File.ReadAllText(Registration.RegistrationPath), ",")(0)
                         Dim mails = Directory.GetFiles(Outbox).Except(before).Select(Function(f) File.ReadAllText(f)).ToList()
                         Assert.Equal(2, mails.Count)
                         Assert.Contains(mails, Function(m) m.Contains("To: owner@acme.example"))
                         Assert.Contains(mails, Function(m) m.Contains("To: registration@vendor.example"))
                         Assert.All(mails, Sub(m) Assert.Contains("Registration Key: " & key, m))
                         ' A new start reads the file that Send wrote and shows the window as
                         ' registered.
                         Reopen()
                         Assert.StartsWith("Registered ·", Main.Lbl_Status.Text)
                         Await Task.CompletedTask
                     End Function)
    End Sub

    <Fact>
    Public Sub SendWithAnEmptyEmailIsRefusedAndSendsNothing()
        UiThread.Run(Async Function()
                         Fresh()
                         Dim before = Directory.GetFiles(Outbox).Length
                         Dim send = EnterDetails("Acme Trading", "owner@acme.example")
                         ' Clears the last text box after Enter has already revealed Send.
                         Registration.Controls.OfType(Of TextBox).Last().Text = ""
                         Answer(DialogResult.OK)
                         send.PerformClick()
                         Assert.Contains(Shown, Function(m) m.Contains("Cannot proceed without a Business Name and eMail"))
                         ' An unchanged file count shows that no mail was written.
                         Assert.Equal(before, Directory.GetFiles(Outbox).Length)
                         Await Task.CompletedTask
                     End Function)
    End Sub
End Class
