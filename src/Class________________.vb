''' <summary>
''' Lets the user fill a text box by dropping a file onto it. Bind swaps the placeholder WithEvents
''' text box for the caller's, so both drag handlers run for that control. DragEnter shows the copy
''' cursor only when the data is a file-drop list. DragDrop looks only at the first dropped path: an
''' existing file replaces the text box contents, while a folder or a missing path leaves the text
''' as it was and shows a message through Formメッセージ with a beep. Any further dropped items are
''' ignored, and Dispose releases nothing.
''' </summary>
Public Class Class共通＿ドラッグドロップ＿ファイル
    Implements IDisposable

    Public WithEvents SlaveTextBox As New TextBox

    Public Sub Bind(ByVal SeTextBox As System.Windows.Forms.TextBox)

        SlaveTextBox = SeTextBox

    End Sub

    ''' <summary>
    ''' ドラックエンター
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SlaveTextBox_DragEnter(ByVal sender As Object,
                                       ByVal e As System.Windows.Forms.DragEventArgs) Handles SlaveTextBox.DragEnter

        'ドラッグされているデータがファイルならば、 カーソルの形を変える
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub


    ''' <summary>
    ''' ドラックドロップ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SlaveTextBox_DragDrop(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.DragEventArgs) Handles SlaveTextBox.DragDrop

        Dim FLs() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        If System.IO.File.Exists(FLs(0)) = True Then
            '指定されたファイルのパスを表示する
            SlaveTextBox.Text = FLs(0)
        Else
            'メッセージ表示。
            Formメッセージ.serText(0, 0, "ファイルを指定して下さい。", 1.5)
            Formメッセージ.Show()
            Beep()
        End If

    End Sub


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
