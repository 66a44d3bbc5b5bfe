''' <summary>
''' Stand-ins for the outside servers the program talks to, which can't be reached here:
'''   Servers prices PORT KEY FOLDER   - the Tiingo and Alpha Vantage price services
'''   Servers smtp PORT CERTFILE OUTBOX - the SMTP server of the registration email
''' </summary>
Module Program
    Sub Main(args As String())
        Select Case If(args.Length > 0, args(0), "")
            Case "prices" : Prices.Serve(CInt(args(1)), args(2), args(3))
            Case "smtp" : Smtp.Serve(CInt(args(1)), args(2), args(3))
            Case Else
                Console.Error.WriteLine("usage: Servers prices PORT KEY FOLDER | Servers smtp PORT CERTFILE OUTBOX")
                Environment.Exit(2)
        End Select
    End Sub
End Module
