''' <summary>
''' A short message: shows the text and, given seconds, closes itself after them.
''' </summary>
Public Class Formメッセージ

    ''' <summary>
    ''' X, Y move the message from the middle of the screen.
    ''' </summary>
    Public Sub serText(ByVal X As Integer, ByVal Y As Integer, ByVal strText As String)
        Label1.Text = strText
        Left = (Screen.PrimaryScreen.WorkingArea.Width - Width) \ 2 + X
        Top = (Screen.PrimaryScreen.WorkingArea.Height - Height) \ 2 + Y
    End Sub

    Public Sub serText(ByVal X As Integer, ByVal Y As Integer, ByVal strText As String, ByVal Byou As Double)
        serText(X, Y, strText)
        Timer1.Interval = CInt(Byou * 1000)
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        Me.Close()
    End Sub

End Class
