''' <summary>
''' Asks for the words to search the list for. OK answers DialogResult.OK; the match-case choice is
''' kept in My.Settings.CheckBox1.
''' </summary>
Public Class Form1検索
    Public Opener As Form

    Private Sub Form1検索_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Top = Opener.Top + 20
        Left = Opener.Left + 20
        CheckBox1.Checked = My.Settings.CheckBox1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Settings.CheckBox1 = CheckBox1.Checked
    End Sub

End Class
