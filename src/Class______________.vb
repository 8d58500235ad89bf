''' <summary>
''' Handles the browse button for a result output file. It sets up a save dialog through
''' Class共通＿雑用.SykiFlSave with the box text and the last saved choice. On OK it writes the chosen
''' path back to the box and to My.Settings.DialogSYTU.
''' </summary>
Public Class Class参照ボタン＿結果ファイル書込
    Implements IDisposable

    Private obj雑用 As New Class共通＿雑用

    Public Sub Click(ByVal TextBoxSYTU As TextBox)

        Dim saveFileDialog1 As New System.Windows.Forms.SaveFileDialog()
        Dim BtnTX As String = My.Settings.DialogSYTU
        Call obj雑用.SykiFlSave(saveFileDialog1, TextBoxSYTU.Text, BtnTX)

        With saveFileDialog1
            .Filter =
                "txt files (*.txt *.csv)|*.txt;*.csv|All files (*.*)|*.*"
            .FilterIndex = 1
            ' With OverwritePrompt off, picking an existing file asks for no confirmation here.
            .OverwritePrompt = False
            .RestoreDirectory = True
        End With

        ' Cancel leaves both the text box and the stored setting unchanged.
        If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextBoxSYTU.Text = saveFileDialog1.FileName
            My.Settings.DialogSYTU = saveFileDialog1.FileName
        End If

        saveFileDialog1.Dispose()
        TextBoxSYTU.Select()

    End Sub


#Region " IDisposable Support "
    Private disposedValue As Boolean = False        '重複する呼び出しを検出する。

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                '明示的に呼び出されたときにマネージ リソースを解放します。
            End If

            '共有されたアンマネージ リソースを解放します。
        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
