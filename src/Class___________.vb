' Lets the user choose a save path for a text or CSV file and returns it through BtnIni. Click
' prepares the dialog with obj雑用.SykiFlSave, applies the filter and the overwrite prompt, and
' returns True only when the user confirms. On cancel it returns False and BtnIni keeps its old
' value.
Option Strict On
Option Explicit On
Public Class Class共通＿参照ボタン＿保存
    Implements IDisposable
    Private obj雑用 As New Class共通＿雑用

    ''' <summary>
    ''' 参照ボタン_クリック
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Click(ByRef BtnIni As String) As Boolean

        Dim sfd As New SaveFileDialog

        Click = False

        '初期設定。
        Call obj雑用.SykiFlSave(sfd, "", BtnIni)

        With sfd
            .Filter = "txt files (*.txt *.csv)|*.txt;*.csv|All files (*.*)|*.*" '選択可能ﾌｧｲﾙ種類。
            .FilterIndex = 1                        '1番目の「Filter」を現在のものにする。
            .OverwritePrompt = True                 '存在するファイル名を指定した時警告メッセージを表示する。
            .RestoreDirectory = True                '閉じる前にカレントディレクトリを復元する。
        End With

        If sfd.ShowDialog() = DialogResult.OK Then
            Click = True
            ' Only the chosen path is returned, and the dialog itself writes no file.
            BtnIni = sfd.FileName
        End If

        ' The dialog is disposed on both the OK and the cancel path.
        sfd.Dispose()

    End Function

#Region " IDisposable Support "

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
