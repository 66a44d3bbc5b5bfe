Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' Stand-in for the SMTP server that the registration email goes through, which can't be
''' reached here. Listens on 127.0.0.1: EHLO offers STARTTLS before TLS and AUTH PLAIN LOGIN after
''' it, STARTTLS upgrades the connection with the given certificate, AUTH accepts the account, and
''' MAIL, RCPT and DATA store each message as a .eml file in the outbox folder.
''' </summary>
Public Module Smtp
    Public Sub Serve(port As Integer, certFile As String, outbox As String)
        Dim certificate = X509Certificate2.CreateFromPemFile(certFile)
        Directory.CreateDirectory(outbox)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine($"smtp stand-in on 127.0.0.1:{port}")
        Do
            Dim client = listener.AcceptTcpClient()
            Task.Run(Sub()
                         Try
                             Converse(client, certificate, outbox)
                         Catch ex As Exception
                             Console.Error.WriteLine(ex.Message)
                         Finally
                             client.Dispose()
                         End Try
                     End Sub)
        Loop
    End Sub

    Private Sub Converse(client As TcpClient, certificate As X509Certificate2, outbox As String)
        Dim stream As Stream = client.GetStream()
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim writer As New StreamWriter(stream, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
        Dim secure = False
        writer.WriteLine("220 localhost ESMTP stand-in")
        Do
            Dim line = reader.ReadLine()
            If line Is Nothing Then Return
            Dim verb = line.Split(" "c)(0).ToUpperInvariant()
            Select Case verb
                Case "EHLO"
                    writer.WriteLine("250-localhost")
                    writer.WriteLine(If(secure, "250 AUTH PLAIN LOGIN", "250 STARTTLS"))
                ' MAIL and RCPT take any address, and DATA below is accepted without them, where a
                ' real server rejects bad addresses and answers 503 to DATA out of sequence.
                Case "HELO", "NOOP", "RSET", "MAIL", "RCPT"
                    writer.WriteLine("250 OK")
                Case "STARTTLS"
                    writer.WriteLine("220 Ready to start TLS")
                    Dim tls As New SslStream(stream)
                    tls.AuthenticateAsServer(certificate)
                    stream = tls
                    reader = New StreamReader(stream, Encoding.ASCII)
                    writer = New StreamWriter(stream, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                    secure = True
                Case "AUTH"
                    Dim words = line.Split(" "c)
                    If words(1).ToUpperInvariant() = "LOGIN" Then
                        writer.WriteLine("334 VXNlcm5hbWU6")
                        reader.ReadLine()
                        writer.WriteLine("334 UGFzc3dvcmQ6")
                        reader.ReadLine()
                    ElseIf words.Length < 3 Then
                        writer.WriteLine("334 ")
                        reader.ReadLine()
                    End If
                    ' Any credentials are accepted here, where a real server checks them and
                    ' answers 535 when they are wrong.
                    writer.WriteLine("235 2.7.0 Authentication successful")
                Case "DATA"
                    writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim message As New StringBuilder
                    Do
                        Dim dataLine = reader.ReadLine()
                        If dataLine Is Nothing OrElse dataLine = "." Then Exit Do
                        message.Append(If(dataLine.StartsWith("."), dataLine.Substring(1), dataLine)).Append(vbCrLf)
                    Loop
                    File.WriteAllText(Path.Combine(outbox, $"{Date.UtcNow:yyyyMMddHHmmssfff}-{Guid.NewGuid():N}.eml"), message.ToString())
                    writer.WriteLine("250 OK queued")
                Case "QUIT"
                    writer.WriteLine("221 Bye")
                    Return
                Case Else
                    writer.WriteLine("502 Command not implemented")
            End Select
        Loop
    End Sub
End Module
