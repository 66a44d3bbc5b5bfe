''' <summary>
''' Shows a topmost marquee progress dialog centred over TradingEngine when it loads, and SetMessage
''' replaces its two-line label while loading continues.
''' </summary>
Public Class frmLoading
    Sub frm_Loading() Handles MyBase.Load
        With TradingEngine
            Me.StartPosition = FormStartPosition.Manual
            ' Integer division centres the dialog on TradingEngine's position and size as they are
            ' at load time.
            Me.Location = New Point(.Left + (.Width - Me.Width) \ 2, .Top + (.Height - Me.Height) \ 2)
        End With
        With Me
            .ControlBox = False
            .FormBorderStyle = FormBorderStyle.FixedDialog
            .TopMost = True

            ProgressBar1.Style = ProgressBarStyle.Marquee
            Label1.Text = "Loading Trading Data" & vbCrLf & "Please Wait"
        End With

    End Sub

    Public Sub SetMessage(line1 As String, line2 As String)
        Label1.Text = line1 & vbCrLf & line2
    End Sub

End Class
