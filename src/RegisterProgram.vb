Imports System.ComponentModel
Imports System.IO
Imports MailKit.Net.Smtp
Imports MailKit.Security
Imports MimeKit
Public Class RegisterProgram
    ''' <summary>
    ''' The folder path is built from the user's local application data folder plus a TradingEngine
    ''' subfolder, with a trailing backslash. ConfigPath, FormConfigPath and RegistrationPath are
    ''' built from it, so these field initializers must stay in this order.
    ''' </summary>
    Public RootPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & System.IO.Path.DirectorySeparatorChar & "TradingEngine" & "\"
    Public ConfigPath As String = RootPath & "Config" & "\"
    Dim WithEvents Btn_Send As New Button
    Dim WithEvents Btn_Cancel As New Button
    Dim WithEvents Txt_BusinessName As New TextBox
    Dim WithEvents Txt_Add1 As New TextBox
    Dim WithEvents Txt_Suburb As New TextBox
    Dim WithEvents Txt_Town As New TextBox
    Dim WithEvents Txt_State As New TextBox
    Dim WithEvents Txt_Country As New TextBox
    Dim WithEvents Txt_eMail As New TextBox
    Public FormConfigPath As String = ConfigPath
    ''' <summary>
    ''' This file holds one comma-separated record of nine fields in this order: key, start date,
    ''' business name, address line, suburb, town, state, country and email. LoadRegistrationData
    ''' reads that order, and SaveRegistrationDetails writes it.
    ''' </summary>
    Public RegistrationPath As String = ConfigPath & "Registration.sys"
    Public RegData As String = ""
    Public ProgramRegistered As Boolean = False
    ''' <summary>
    ''' This is set only while the key is "Trial": 90 minus the days since StartDate. It goes
    ''' negative once the trial has run past 90 days.
    ''' </summary>
    Public DaysToRegister As Long
    Public ProgramOnTrial As Boolean = True
    Public Regkey As String = ""
    Public RegName As String = ""
    Public StartDate As Date
    Public fReader As StreamReader
    Public fWriter As StreamWriter
    Public lblinfo As New Label
    ReadOnly ColourBlack = Drawing.Color.Black
    ReadOnly ColourRed = Drawing.Color.Red
    ReadOnly ColourGreen = Drawing.Color.LawnGreen
    ReadOnly ColourAmber = Drawing.Color.Orange
    ReadOnly ColourWhite = Drawing.Color.White
    ''' <summary>
    ''' All controls are built in code. Row i of seven sits at y = 80 + i*30, so the rows fall at 80
    ''' through 260. Send starts hidden and disabled until KeyPressHandler sees both a name and an
    ''' email.
    ''' </summary>
    Public Sub ShowRegForm()
        InitializeComponent()
        Me.Hide()
        Text = "Register Share Trading Engine"
        lblinfo.AutoSize = True
        lblinfo.Location = New Point(10, 10)
        Me.Controls.Add(lblinfo)
        ' Define label texts and corresponding textboxes
        Dim labelTexts As String() = {"Business Name:", "Address Line 1:", "Suburb:", "Town/City:", "State/Province:", "Country:", "eMail Address:"}
        ' This array is paired with labelTexts by index, so the two must keep the same order and
        ' length.
        Dim textBoxes As TextBox() = {Txt_BusinessName, Txt_Add1, Txt_Suburb, Txt_Town, Txt_State, Txt_Country, Txt_eMail}

        ' Loop through and create the controls
        For i As Integer = 0 To labelTexts.Length - 1
            ' Create label
            Dim label As New Label()
            label.Text = labelTexts(i)
            label.AutoSize = True
            label.Location = New Point(10, 80 + i * 30)
            Me.Controls.Add(label)

            ' Create textbox
            Dim textBox As TextBox = textBoxes(i)
            textBox.Location = New Point(150, 80 + i * 30)
            textBox.Width = 200
            Me.Controls.Add(textBox)
        Next

        ' Create action button
        Btn_Send.Text = "Send"
        ' 80 + 7*30 = 290 places both buttons one row below the last textbox.
        Btn_Send.Location = New Point(150, 80 + labelTexts.Length * 30)
        Me.Controls.Add(Btn_Send)

        ' Create second action button
        Btn_Cancel.Text = "Cancel"
        Btn_Cancel.Location = New Point(275, 80 + labelTexts.Length * 30)
        Me.Controls.Add(Btn_Cancel)
        Txt_BusinessName.MaxLength = 50
        Txt_Add1.MaxLength = 50
        Txt_Suburb.MaxLength = 50
        Txt_Town.MaxLength = 50
        Txt_State.MaxLength = 50
        Txt_Country.MaxLength = 50
        Txt_eMail.MaxLength = 100
        Btn_Send.Enabled = False
        Btn_Send.Visible = False

        Me.BackColor = ColourWhite
        Me.ForeColor = ColourBlack
        btn_Send.BackColor = ColourGreen
        btn_Cancel.BackColor = ColourRed
        ' This runs after the textboxes are added and before Show, because it fills them from the
        ' saved record and may disable them.
        LoadRegistrationData()
        Me.Show()
    End Sub
    ''' <summary>
    ''' A missing file is created empty. A non-empty file is split into the nine fields. A record
    ''' with fewer than nine fields raises an index error, which the Catch shows in a message box.
    ''' An empty file starts a trial record. The function returns the result of CheckRegKey.
    ''' </summary>
    Public Function LoadRegistrationData()
        Dim FromFile As String = ""
        Dim FilePath As String = RegistrationPath
        CheckFolderExists(FilePath)
        Try
            If Not My.Computer.FileSystem.FileExists(FilePath) Then
                File.Create(FilePath).Close() ' Create an empty file if it doesn't exist
            End If
            fReader = New StreamReader(FilePath)
            FromFile = fReader.ReadToEnd
            fReader.Close()
            If FromFile <> "" Then
                lblinfo.Text = "Registration Details."
                ' Fields are joined with bare commas, so this split only lines up when no saved
                ' field contains a comma.
                Dim RegDetails() = Split(FromFile, ",")
                Regkey = RegDetails(0)
                ' The string converts implicitly to a Date under the current culture. This matches
                ' how SaveRegistrationDetails turned StartDate into text.
                StartDate = RegDetails(1)
                Txt_BusinessName.Text = RegDetails(2)
                RegName = RegDetails(2)
                Txt_Add1.Text = RegDetails(3)
                Txt_Suburb.Text = RegDetails(4)
                Txt_Town.Text = RegDetails(5)
                Txt_State.Text = RegDetails(6)
                Txt_Country.Text = RegDetails(7)
                Txt_eMail.Text = RegDetails(8)
            Else
                lblinfo.Text = "Please enter your Business details below to register Share Trading Engine." & vbNewLine &
                                     "A registration key will be generated and sent to the email address provided." & vbNewLine &
                                     "If you do not register within 90 days, some features will be disabled."
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' FromFile also stays empty when the open or read throws before the assignment. In that
        ' case a fresh trial record is written too.
        Select Case FromFile
            Case Is = ""
                Regkey = "Trial"
                ' The textboxes are still empty here, so the saved record is "Trial," followed by
                ' the date and seven empty fields. That gives nine fields, so the next load splits
                ' cleanly.
                StartDate = Today
                SaveRegistrationDetails()
        End Select
        ' CheckRegKey hashes the business-name textbox, which was just filled from field 2 of the
        ' record.
        ProgramRegistered = CheckRegKey(Regkey)
        If ProgramRegistered Then
            Txt_BusinessName.Enabled = False
            btn_Send.Enabled = False
            btn_Cancel.Text = "Return"
            Txt_Add1.Enabled = False
            Txt_Suburb.Enabled = False
            Txt_Town.Enabled = False
            Txt_State.Enabled = False
            Txt_Country.Enabled = False
            Txt_eMail.Enabled = False
            btn_Cancel.Text = "Return"
        Else
            If Regkey = "Trial" Then
                ' Example: with a StartDate ten days ago, DaysToRegister is 90 - 10 = 80.
                DaysToRegister = 90 - DateDiff(DateInterval.Day, StartDate, Today)
            End If
        End If

        Return ProgramRegistered
    End Function
    ''' <summary>
    ''' The business name's character codes are summed, multiplied by 7 and formatted as uppercase
    ''' hex with at least four digits. For example, "AB" gives 65+66 = 131, times 7 is 917, which is
    ''' 0x395, so the key is "0395". An empty name gives "0000". "Trial" contains non-hex letters,
    ''' so it never matches. The comparison is case-sensitive.
    ''' </summary>
    Public Function CheckRegKey(Key As String)
        ' This reads the textbox, not a stored name, so the textbox must be filled before the
        ' call.
        Dim Data As String = Txt_BusinessName.Text
        Dim X As Integer = 0
        Dim Y As String = ""
        Dim RegValue As Integer = 0
        For x = 1 To Len(Data)
            Y = Mid(Data, x, 1)
            RegValue += Asc(Y)
        Next
        Dim RegInt As Integer = RegValue * 7
        Dim RegKeyGenerated As String = RegInt.ToString("X4")
        If Key = RegKeyGenerated Then
            ProgramRegistered = True
            ProgramOnTrial = False
            Txt_BusinessName.Enabled = False
            btn_Cancel.Text = "Return"
        Else
            ProgramRegistered = False
        End If
        Return ProgramRegistered
    End Function
    ''' <summary>
    ''' This uses the same sum-times-7 hex calculation as CheckRegKey and stores the result in
    ''' Regkey. The two must stay identical, or saved keys will stop verifying.
    ''' </summary>
    Public Sub GenerateRegKey()
        Dim Data As String = Txt_BusinessName.Text
        Dim X As Integer = 0
        Dim Y As String = ""
        Dim RegValue As Integer
        For X = 1 To Len(Data)
            Y = Mid(Data, X, 1)
            RegValue += Asc(Y)
        Next
        Dim RegInt As Integer = RegValue * 7
        Dim RegKeyGenerated As String = RegInt.ToString("X4")
        Regkey = RegKeyGenerated
    End Sub
    Public Sub SaveRegistrationDetails()
        Dim FilePath As String = RegistrationPath
        ' RegData is also what Btn_Send_Click hands to EmailRegistration, so this method must run
        ' first.
        RegData = Regkey & "," & StartDate & "," & Txt_BusinessName.Text & "," & Txt_Add1.Text & "," & Txt_Suburb.Text & "," & Txt_Town.Text & "," & Txt_State.Text & "," & Txt_Country.Text & "," & Txt_eMail.Text
        ' False overwrites the file, so it only ever holds the latest record.
        fWriter = New StreamWriter(FilePath, False)
        fWriter.Write(RegData)
        fWriter.Close()
    End Sub
    Public Sub EmailRegistration(RegistrationDetails As String)
        Dim RegKey As String = ""
        Dim StartDate As String = ""
        Dim CompanyName As String = ""
        Dim From As String = "registration@vendor.example"
        Dim FromPword As String = ""
        Dim To1 As String = ""
        Dim To2 As String = ""
        Dim Subject As String = ""
        Dim Body As String = ""
        Dim BusinessEmail As String = ""

        FromPword = "<SMTP_APP_PASSWORD>"
        BusinessEmail = "registration@vendor.example"

        ' An environment variable overrides each setting when it is present. Otherwise the code
        ' falls back to the Gmail host and port 25.
        Dim SmtpServer As String = If(Environment.GetEnvironmentVariable("SMTP_SERVER"), "smtp.gmail.com")
        Dim Port As Integer = CInt(If(Environment.GetEnvironmentVariable("SMTP_PORT"), "25"))  'using 25 as port, can also use 465

        Me.Cursor = Cursors.WaitCursor
        ' The record must contain nine fields; field 8 is the recipient address.
        Dim RegDetails() = Split(RegistrationDetails, ",")
        RegKey = RegDetails(0)
        StartDate = RegDetails(1)
        CompanyName = RegDetails(2)
        Dim Add1 As String = RegDetails(3)
        Dim Suburb As String = RegDetails(4)
        Dim Town As String = RegDetails(5)
        Dim State As String = RegDetails(6)
        Dim Country As String = RegDetails(7)
        To2 = RegDetails(8)
        If To2 = "" Then
            MsgBox("Cannot proceed without a eMail Address")
            Exit Sub
        End If

        Subject = "Share Trend Analyzer registration from " & CompanyName
        Body = "Thank you for registering Share Trend Analyzer." & vbNewLine &
        "Here are the your registration details" & vbNewLine & vbNewLine &
        "Business Name: " & CompanyName & vbNewLine &
        "Address: " & Add1 & vbNewLine &
        "Suburb: " & Suburb & vbNewLine &
        "Town: " & Town & vbNewLine &
        "State: " & State & vbNewLine &
        "Country: " & Country & vbNewLine &
        "eMail: " & To2 & vbNewLine &
        "Registration Key: " & RegKey & vbNewLine &
        "Start Date: " & StartDate & vbNewLine & vbNewLine &
        "Please keep this email for your records." & vbNewLine & vbNewLine &
        "Kind regards," & vbNewLine &
        "RentaLin Australia"

        btn_Send.Text = "Sending..."
        Try '(Attempt to send the email to the user and business (From) addresses)
            ' The first pass mails the user at the address from the record. Before the second
            ' pass, Body and To2 are replaced, so that pass sends a summary to the From address.
            ' Each pass opens its own connection, upgrades it with STARTTLS, authenticates, sends
            ' and disconnects.
            For Recipient = 1 To 2
                Dim builder As BodyBuilder = New BodyBuilder
                Dim message As MimeMessage = New MimeMessage
                builder.TextBody = Body
                message.From.Add(New MailboxAddress(From, From))
                ' To1 is an empty display name; To2 is the actual address.
                message.To.Add(New MailboxAddress(To1, To2))
                message.Subject = Subject
                message.Body = builder.ToMessageBody  ' Bodybuilder class creates default headers
                Dim smtp As SmtpClient = New SmtpClient()
                smtp.Connect(SmtpServer, Port, SecureSocketOptions.StartTls)
                smtp.Authenticate(BusinessEmail, FromPword)
                smtp.Send(message)
                smtp.Disconnect(True)
                ' Body is rebuilt only after the first send, so the user's message keeps the
                ' thank-you text.
                Body = "Share Trend Analyzer registration from." & CompanyName & vbNewLine & vbNewLine &
        "Business Name: " & CompanyName & vbNewLine &
        "Address: " & Add1 & vbNewLine &
        "Suburb: " & Suburb & vbNewLine &
        "Town: " & Town & vbNewLine &
        "State: " & State & vbNewLine &
        "Country: " & Country & vbNewLine &
        "eMail: " & To2 & vbNewLine &
        "Registration Key: " & RegKey & vbNewLine &
        "Start Date: " & StartDate & vbNewLine
                To2 = From 'Send a copy to the business email address
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbCritical, "Error connecting to SMTP Server")
            Exit Sub
        End Try
        btn_Send.Text = "Sent"
        btn_Cancel.Text = "Return"
        Me.Cursor = Cursors.Default
        MsgBox("Thank you for registering Share Trend Analyzer.", vbInformation, "Your Registration Details have been sent to the developer.")
        ' The form closes only after both messages have been sent.
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Keys 13 and 9 are Enter and Tab. Enter moves focus forward with ProcessTabKey. The KeyUp for
    ''' Tab fires in the box that has just received focus.
    ''' </summary>
    Private Sub KeyPressHandler(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Txt_eMail.KeyUp, Txt_Country.KeyUp, Txt_State.KeyUp, Txt_Town.KeyUp, Txt_Suburb.KeyUp, Txt_Add1.KeyUp, Txt_BusinessName.KeyUp
        e.Handled = True
        Select Case e.KeyCode
            Case 13, 9  'Enter and Tab button processing
                If e.KeyCode = 13 Then
                    ProcessTabKey(True)
                End If
                ' An empty name pulls focus back to the name box, overriding the move that Enter
                ' just made.
                If Txt_BusinessName.Text = "" Then
                    Txt_BusinessName.Select()
                End If
                ' A key is generated each time both required fields are filled, and the Send
                ' button is then revealed.
                If Txt_BusinessName.Text <> "" And Txt_eMail.Text <> "" Then
                    GenerateRegKey()
                    Btn_Send.Visible = True
                    Btn_Send.Enabled = True
                    Btn_Send.Text = "Send"
                End If
        End Select
    End Sub
    Private Sub Btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Confirmation is asked only once details have been entered, which is when Send is
        ' visible. "No" is the default button.
        If Btn_Send.Visible Then
            If MsgBox("Are you sure", vbCritical + vbYesNo + vbDefaultButton2, "Cancel and Exit") = vbNo Then Exit Sub
        End If
        Me.Dispose()
    End Sub
    Private Sub Btn_Send_Click(sender As Object, e As EventArgs) Handles btn_Send.Click
        If Txt_BusinessName.Text <> "" And Txt_eMail.Text <> "" Then
            ' The key is recomputed and the start date reset, then the record is saved before
            ' emailing. That way the file holds the new key even if sending fails.
            GenerateRegKey()
            StartDate = Today
            SaveRegistrationDetails()
            EmailRegistration(RegData)
        Else
            MsgBox("Cannot proceed without a Business Name and eMail", vbCritical, "Need more information to Register the Program.")
            Txt_BusinessName.Select()
        End If
    End Sub

End Class
