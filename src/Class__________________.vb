''' <summary>
''' Fills a multiline text box with folders dropped onto it, one per line. Bind swaps the
''' placeholder WithEvents text box for the caller's so the drag handlers run for that control, and
''' DragEnter allows the copy cursor only for file-drop data. DragDrop rewrites the box with what
''' obj雑用.ketuDel returns and passes the box and the dropped paths to obj雑用.CyoufukuChk. It then
''' walks the entries left in DirLin and appends, with a line break, each one that exists as a
''' directory. A trailing "\" is added only for that test, so "C:\Data" is tested as "C:\Data\" but
''' appended as "C:\Data". Files and missing paths are skipped, and if no folder was found a message
''' appears through Formメッセージ with a beep. Finally the caret moves to the end so the last line
''' shows.
''' </summary>
Public Class Class共通＿ドラッグドロップ＿フォルダ複数
    Implements IDisposable

    Private obj雑用 As New Class共通＿雑用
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
        Dim DirLin() As String = Nothing
        Dim i As Integer
        Dim str As String = ""
        Dim s As String
        Dim CntFo As Integer

        'テキストボックス行削除。
        Call obj雑用.ketuDel(SlaveTextBox, str)

        SlaveTextBox.Clear()
        SlaveTextBox.Text = str

        '文字列判定処理。
        Call obj雑用.CyoufukuChk(SlaveTextBox, FLs, DirLin)

        CntFo = 0
        For i = 0 To DirLin.Length - 1
            s = DirLin(i)

            '「\」に終わって無い場合。
            If s.Substring(s.Length - 1, 1) <> "\" Then s += "\"

            If System.IO.Directory.Exists(s) Then
                '指定されたファイルのパスを表示する
                SlaveTextBox.Text += DirLin(i) & vbCrLf
                CntFo += 1
            End If
        Next

        If CntFo = 0 Then
            'メッセージ表示。
            Formメッセージ.serText(0, 0, "フォルダを指定して下さい。", 1.5)
            Formメッセージ.Show()
            Beep()

        End If

        SlaveTextBox.SelectionStart = SlaveTextBox.TextLength
        SlaveTextBox.ScrollToCaret()
        SlaveTextBox.Select()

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
