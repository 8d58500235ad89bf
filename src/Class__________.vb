''' <summary>
''' Keeps a ComboBox's item list backed by a plain text file with one item per line, and reorders it
''' as a most-recent-first history. Bind stores the text box, combo box and file path, then loads
''' the file through ConboGet. Tuika moves the trimmed text-box entry to the top and keeps at most
''' 50 items. Value2Changed copies the selected item into the text box and moves it to the top, and
''' ConboSave writes the non-empty items back to the same file. Bind must run first, because every
''' other method works on the controls and path it stores.
''' </summary>
Public Class Class共通＿コンボボックス
    Implements IDisposable

    ''' <summary>
    ''' Both WithEvents fields start as placeholder controls, and Bind replaces them so the DropDown
    ''' handler follows the bound combo box.
    ''' </summary>
    Public WithEvents SlaveTextBox As New TextBox
    Public WithEvents SlaveComboBox As New ComboBox

    ''' <summary>
    ''' Path of the backing text file, read by ConboGet and fully overwritten by ConboSave.
    ''' </summary>
    Public SlaveFlConbo As String
    ''' <summary>
    ''' When True, the next DropDown reloads the file and resets the flag, so outside code can
    ''' request one reload.
    ''' </summary>
    Public SwFlConbo As Boolean

    ''' <summary>
    ''' バインド
    ''' </summary>
    ''' <param name="SeTextBox"></param>
    ''' <param name="SeComboBox"></param>
    ''' <param name="FlConbo"></param>
    ''' <remarks></remarks>
    Public Sub Bind(ByVal SeTextBox As System.Windows.Forms.TextBox,
                    ByVal SeComboBox As System.Windows.Forms.ComboBox,
                    ByVal FlConbo As String)

        '（コンボボックス配置無しの場合でも）文字列配列を読み込む。
        SlaveTextBox = SeTextBox
        SlaveComboBox = SeComboBox
        SlaveFlConbo = FlConbo

        ' Loading here fills the item list from the file even when the combo box is never shown on
        ' screen.
        Call ConboGet()

    End Sub


    ''' <summary>
    ''' コンボボックスデータ読込
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ConboGet()

        Dim DatLin() As String

        Try
            'ファイルを全て読込み、文字列配列に格納。
            DatLin = System.IO.File.ReadAllLines(SlaveFlConbo, System.Text.Encoding.Default)
        Catch ex As Exception
            'エラー無視。
            Err.Clear()
            ' A missing or unreadable file returns here before Items.Clear, so the existing items
            ' stay as they were.
            Exit Sub
        End Try

        'コンボボックス初期化。
        SlaveComboBox.BeginUpdate()
        ' Clear followed by AddRange replaces the list with the file's lines rather than merging
        ' them.
        SlaveComboBox.Items.Clear()

        'コンボボックスの項目に追加。
        SlaveComboBox.Items.AddRange(DatLin)

        SlaveComboBox.EndUpdate()

        'クリア。
        DatLin = Nothing

    End Sub


    ''' <summary>
    ''' コンボボックスデータ保存
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ConboSave()

        Dim i As Integer
        Dim Txt As String
        Dim Sw As System.IO.StreamWriter
        Dim Sb As New System.Text.StringBuilder

        SlaveComboBox.BeginUpdate()

        'ビルド。
        With SlaveComboBox
            For i = 0 To .Items.Count - 1
                Txt = .Items.Item(i)
                'メニュー選択文字「""」？
                If Txt <> "" Then Sb.Append(Txt & vbCrLf)
            Next
        End With

        '最終文字vbCrLfを取り除く。
        If Sb.Length > 2 Then Sb.Remove(Sb.Length - 2, 2)

        ' For items "a", "" and "b" the builder holds "a\r\nb\r\n", the trim gives "a\r\nb", and
        ' WriteLine adds one break back. With no non-empty items, the file gets a single empty
        ' line.
        SlaveComboBox.EndUpdate()

        Try
            '書込み用にオープン。コンボボックスｉｎｉ。
            Sw = New System.IO.StreamWriter(SlaveFlConbo, False, System.Text.Encoding.Default)
        Catch ex As Exception
            'エラー無視。
            Err.Clear()
            ' If the file cannot be opened, it is left untouched and nothing is reported. False in
            ' the constructor means the file is replaced, not appended to.
            Exit Sub
        End Try

        '書込み。
        Sw.WriteLine(Sb)

        'クローズ。
        Sw.Close()

        'クリア。
        Sb.Length = 0

    End Sub


    ''' <summary>
    ''' コンボボックス選択項目追加
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Tuika()

        SlaveComboBox.BeginUpdate()

        Dim i As Integer
        Dim j As Integer
        Dim MsTx As String

        'テキストボックス取込。
        MsTx = Trim(SlaveTextBox.Text)

        '項目検索。一致で戻り値取込。
        j = SlaveComboBox.FindStringExact(MsTx)

        'メニュー選択文字「""」？。
        If MsTx = "" Then
            SlaveComboBox.EndUpdate()
            Exit Sub
        End If

        '新規。不一致ならば項目追加。
        If j < 0 Then
            ' FindStringExact ignores case, so an existing match is removed and reinserted at
            ' index 0 with the newly typed spelling. The count then stays the same and no
            ' duplicate appears.
            SlaveComboBox.Items.Insert(0, MsTx)

            '既存。
        Else
            '項目削除。
            SlaveComboBox.Items.RemoveAt(j)
            '項目追加。
            SlaveComboBox.Items.Insert(0, MsTx)
        End If

        'コンボボックスの項目数取込。
        i = SlaveComboBox.Items.Count

        '項目数の上限は、50個。
        If i > 50 Then SlaveComboBox.Items.RemoveAt(i - 1)

        ' With 50 items and a new entry the count reaches 51 and index 50, the oldest, is dropped.
        ' Because each call adds at most one item, one removal is enough.
        SlaveComboBox.EndUpdate()

    End Sub


    ''' <summary>
    ''' ﾄﾞﾛｯﾌﾟﾀﾞｳﾝ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SlaveComboBox_DropDown(ByVal sender As Object,
                                       ByVal e As System.EventArgs) Handles SlaveComboBox.DropDown

        '外部ファイル変更有？。
        If SwFlConbo = True Then
            Call ConboGet()
            ' The flag is reset after the reload, so later drop-downs reuse the loaded list until
            ' the flag is set again.
            SwFlConbo = False
        End If

    End Sub


    ''' <summary>
    ''' コンボボックス・バリュー値変更・内容更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Value2Changed()

        Dim i As Integer
        Dim str As String = Nothing

        SlaveComboBox.BeginUpdate()

        'コンボボックスの値を取込。
        Try
            ' SelectedItem is Nothing when no item is selected, so ToString throws here. The catch
            ' then leaves both controls unchanged.
            str = SlaveComboBox.SelectedItem.ToString
        Catch ex As Exception
            'エラー無視。
            Err.Clear()
            SlaveComboBox.EndUpdate()
            Exit Sub
        End Try

        'テキストボックスに値を格納。
        SlaveTextBox.Text = str

        '項目検索。一致で戻り値取込。
        i = SlaveComboBox.FindStringExact(str)

        ' Selecting "b" in "a", "b", "c" gives "b", "a", "c".
        With SlaveComboBox
            '項目削除。
            .Items.RemoveAt(i)
            '項目の先頭に追加。
            .Items.Insert(0, str)
        End With

        SlaveComboBox.EndUpdate()

    End Sub


#Region " IDisposable Support "

    ''' <summary>
    ''' Dispose(Boolean) releases nothing and only sets this flag.
    ''' </summary>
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
