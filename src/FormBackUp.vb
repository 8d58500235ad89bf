''' <summary>
''' A form that either backs up the database file to a folder or restores it from a chosen backup
''' file, depending on SW, which the caller must set to "BACKUP" or "復元" before the form loads. Load
''' reuses a single text box for the output folder or the backup file, and binds it to the matching
''' folder or file drag-and-drop helper. Backup copies the file named by Form1.ClaDbSubs.StrDbFile
''' to a timestamped .bak, compacts the live database through JRO into a temporary file that then
''' replaces it, and keeps only the five newest backups. Restore checks the chosen file's name and
''' copies it over the live database. The last folder and the last backup file are kept in
''' My.Settings, so each mode opens with them next time.
''' </summary>
Public Class FormBackUp

    Public Opener As Form
    Public SW As String

    Dim TxtBoxDragDropMOTO As New Class共通＿ドラッグドロップ＿ファイル
    Dim TxtBoxDragDropFDR As New Class共通＿ドラッグドロップ＿フォルダ

    Private Sub FormBackUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォームの位置とサイズ（最小サイズ）
        With Me
            ' The designer size becomes the minimum, so the user can enlarge the form but not
            ' shrink it.
            .MinimumSize = .Size
            ' Manual start position is needed, or the 20-pixel offset from Form1 set below would
            ' be ignored.
            .StartPosition = FormStartPosition.Manual
            .Top = Form1.Top + 20
            .Left = Form1.Left + 20
        End With
        Me.MinimumSize = Me.Size

        'ボタンのサイズと位置
        With Me.Button2SYTU
            ' Each mode shows only one button of each pair, so the restore-mode buttons are
            ' stacked exactly on top of the backup-mode ones.
            .Location = ButtonSYTU.Location

            .Width = ButtonSYTU.Width

            .Height = ButtonSYTU.Height
        End With

        With Me.ButtonR
            .Location = ButtonSTART.Location

            .Width = ButtonSTART.Width

            .Height = ButtonSTART.Height
        End With

        'バックアップか、復元かの判定
        Select Case Me.SW
            Case "BACKUP" 　　　　   'バックアップ

                Me.ButtonSYTU.Visible = True
                Me.Button2SYTU.Visible = False
                Me.ButtonR.Visible = False
                Me.ButtonSTART.Visible = True
                Me.Button1.Visible = True
                Me.Label1.Visible = True

                Me.GroupBox2.Text = "バックアップ ファイルの出力先"
                ' Falls back to Documents\CfFlKanriBACKUP when no folder was saved; that folder is
                ' created on the first backup once the user confirms.
                Me.TextBoxSYTU.Text = My.Settings.DialogSansyouBackup

                If Trim(Me.TextBoxSYTU.Text) = "" Then
                    Dim strFOL As String
                    strFOL = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    Me.TextBoxSYTU.Text = strFOL & "\CfFlKanriBACKUP"
                End If

                'TxtBoxDragDropFDRの適用
                TxtBoxDragDropFDR.Bind(Me.TextBoxSYTU)

                Me.ToolStripStatusLabel1.Text = _
                    "データベースのバックアップを行う場合は、出力ボタンを押して下さい。"

            Case "復元"

                Me.ButtonSYTU.Visible = False
                Me.Button2SYTU.Visible = True
                Me.ButtonR.Visible = True
                Me.ButtonSTART.Visible = False
                Me.Button1.Visible = True
                Me.Label1.Visible = False

                Me.GroupBox2.Text = "バックアップ ファイル名"
                ' Holds the path of the last backup made, which ButtonSTART_Click stores.
                Me.TextBoxSYTU.Text = My.Settings.DialogSansyouResoret

                Me.Text = "バックアップファイルからデータベースを復元"

                'TxtBoxDragDropMOTOの適用
                TxtBoxDragDropMOTO.Bind(Me.TextBoxSYTU)

                Me.ToolStripStatusLabel1.Text = ""

            Case Else

                ' With any other SW value, Load returns before the form is shown and before focus
                ' is set.
                Exit Sub

        End Select

        Me.Show()
        Me.Refresh()
        'バックアップ完了メッセージの表示のため
        Me.KeyPreview = Not Me.KeyPreview
        Me.TextBoxSYTU.Select()
    End Sub

    ''' <summary>
    ''' Escape in the text box closes the form. Escape on any of the listed buttons moves focus back
    ''' to the text box instead. Keys on other controls are not handled.
    ''' </summary>
    Private Sub FormBackUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'キー操作（エスケープキー）

        If e.KeyCode = Keys.Escape Then
            With Me
                If .TextBoxSYTU.Focused = True Then

                    '「閉じる」ボタンの処理
                    e.Handled = True
                    Me.Close()

                ElseIf .Button2SYTU.Focused = True Then

                    'テキストボックス選択
                    e.Handled = True
                    Me.TextBoxSYTU.Select()

                ElseIf .ButtonSYTU.Focused = True Then

                    'テキストボックス選択
                    e.Handled = True
                    Me.TextBoxSYTU.Select()

                ElseIf .ButtonSTART.Focused = True Then
                    'テキストボックス選択
                    e.Handled = True
                    Me.TextBoxSYTU.Select()

                ElseIf .ButtonEND.Focused = True Then

                    'テキストボックス選択
                    e.Handled = True
                    Me.TextBoxSYTU.Select()

                ElseIf .ButtonR.Focused = True Then
                    'テキストボックス選択
                    e.Handled = True
                    Me.TextBoxSYTU.Select()

                ElseIf .Button1.Focused = True Then
                    'テキストボックス選択
                    e.Handled = True
                    Me.TextBoxSYTU.Select()

                End If
            End With

        End If

    End Sub

    Private Sub ButtonEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEND.Click

        Me.Close()

    End Sub


    Private Sub FormBackUp_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Both helpers are created with the form, even though only one is bound, so both are
        ' disposed.
        TxtBoxDragDropFDR.Dispose()
        TxtBoxDragDropMOTO.Dispose()
    End Sub

    Private Sub ButtonSTART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSTART.Click

        ' The folder is saved before it is checked, so even a rejected entry is offered again next
        ' time.
        My.Settings.DialogSansyouBackup = Me.TextBoxSYTU.Text

        '(2) バックアップファイルを保存するためのフォルダの存在チェック
        If Trim(Me.TextBoxSYTU.Text) = "" Then
            MessageBox.Show("バックアップファイルを保存するためのフォルダを指定して下さい。", _
                                            "フォルダを指定して下さい。", _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim strFOLDER As String
        Dim KAKUNIN As DialogResult

        strFOLDER = Me.TextBoxSYTU.Text

        'フォルダ名の後ろに\の記号がなければ付加する。
        If Not strFOLDER.Substring(strFOLDER.Length - 1, 1) = "\" Then
            strFOLDER = strFOLDER & "\"
        End If

        If System.IO.Directory.Exists(strFOLDER) Then

        Else
            'フォルダが存在しない時の処理
            KAKUNIN = MessageBox.Show(strFOLDER & "フォルダが存在しません。" & vbCr & vbCr & "フォルダを作成しますか？" _
                                          , "フォルダが存在しません。作成しますか？" _
                                          , MessageBoxButtons.YesNo _
                                          , MessageBoxIcon.Question _
                                          , MessageBoxDefaultButton.Button1)

            If KAKUNIN = Windows.Forms.DialogResult.Yes Then

                System.IO.Directory.CreateDirectory(strFOLDER)

            Else

                Exit Sub

            End If

        End If

        Me.ToolStripStatusLabel1.Text = "データベースのバックアップ中・・・"
        ' Lets the status text paint before the copy and the compaction block the UI thread.
        System.Windows.Forms.Application.DoEvents()

        '(5) データベースのバックアップ　処理
        '　　現在の指定フォルダのファイルをバックアップ（コピー）する。

        '①　バックアップファイル名の設定
        Dim DT As DateTime = System.DateTime.Now
        Dim strNOWDT As String
        Dim strNOWDTA As String
        Dim strBACKUPFILENAME As String

        ' Every field is zero-padded to a fixed width, so ordinal order of the names matches time
        ' order. The pruning sort below relies on this.
        strNOWDT = DT.ToString("yyyy年MM月dd日HH時mm分ss秒")
        strNOWDTA = Replace(strNOWDT, " ", "_")
        strBACKUPFILENAME = "CfFlKanri_" & strNOWDTA & ".bak"

        '②　バックアップ処理（コピー操作）
        System.IO.File.Copy(Form1.ClaDbSubs.StrDbFile, strFOLDER & strBACKUPFILENAME, False)

        '(3)　データベースの最適化
        '　 「JRO.JetEngine」クラスのインスタンスを作成し、 
        '　　 データベースの修復／最適化を行う

        Dim old As String
        Dim nw As String

        Try
            Me.ToolStripStatusLabel1.Text = "データベースのバックアップは終了しました、現在　最適化中・・・"
            System.Windows.Forms.Application.DoEvents()

            old = Form1.ClaDbSubs.StrDbFile
            ' The compacted copy is written next to the executable and then moved over the
            ' original.
            nw = System.Windows.Forms.Application.StartupPath & "\CfFlKanri_S.mdb"

            '前の圧縮ファイルがある場合は削除する
            If System.IO.File.Exists(nw) Then
                ' CompactDatabase needs a destination that does not exist yet, so a leftover from
                ' an earlier run is removed.
                System.IO.File.Delete(nw)
            End If

            'データベースの最適化
            Dim jroEngine As New JRO.JetEngine()
            Dim sourceFormat As String
            Dim destinationFormat As String

            sourceFormat = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & old

            'Jet3.xの場合 "Jet OLEDB:Engine Type=4"、  
            'Jet4.0 の場合 "Jet OLEDB:Engine Type=5"  
            destinationFormat = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                 "Data Source=" & nw & _
                 ";Jet OLEDB:Engine Type=5"

            jroEngine.CompactDatabase(sourceFormat, destinationFormat)

        Catch exp As Exception
            Me.ToolStripStatusLabel1.Text = ""
            MessageBox.Show("データベースの最適化中エラーが発生しました。" & vbCr & vbCr & exp.Message, "エラーメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Returning here leaves the live database untouched, because it is only replaced after
            ' compaction succeeds.
            Err.Clear()
            Exit Sub

        End Try

        '最適化されたデータベースで、元のデータベースを上書きする。
        System.IO.File.Delete(old)
        System.IO.File.Move(nw, old)

        '5つを残して、後のバックアップファイルを削除
        Dim strFILES() As String
        Dim intBACKUNUM As Integer
        Dim intCNT As Integer

        intBACKUNUM = 5

        ' Only files matching the backup naming pattern are considered, so other files in the
        ' folder are never pruned.
        strFILES = System.IO.Directory.GetFiles(strFOLDER, "CfFlKanri_*.bak")

        '逆順に並べ、日付の新しい順にする。
        ' A folder is not always listed in name order, so the names, which sort in time order, are sorted first.
        Array.Sort(strFILES, StringComparer.Ordinal)
        ' After the reverse, the newest backup comes first.
        Array.Reverse(strFILES)

        ' Example: with seven backups, the loop counts 1 to 7, and the two oldest, counts 6 and 7,
        ' are deleted. With five or fewer, nothing is deleted.
        If strFILES.Length > intBACKUNUM Then
            intCNT = 0

            Dim strBACKUPFILE As String
            For Each strBACKUPFILE In strFILES

                intCNT += 1

                If intCNT > intBACKUNUM Then
                    'intBACKUNUMを越えたらファイルを削除する。
                    System.IO.File.Delete(strBACKUPFILE)

                End If

            Next
        End If

        Me.ToolStripStatusLabel1.Text = ""

        ' The file just made becomes the default for the next restore.
        My.Settings.DialogSansyouResoret = strFOLDER & strBACKUPFILENAME

        'メッセージウインドウでの表示
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)

        MessageBox.Show(strBACKUPFILENAME & vbCr & vbCr & "バックアップファイルを作成しました。", "バックアップ完了", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)

        '画面に表示
        Me.ToolStripStatusLabel1.Text = ""
        System.Windows.Forms.Application.DoEvents()

        Me.Close()


    End Sub

    Private Sub Button2SYTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2SYTU.Click
        '「復元」の「ファイル名」の「参照」ボタン
        'ファイル選択が必要な時の処理

        Dim OFD As New OpenFileDialog()

        With OFD
            'はじめに表示されるフォルダを指定する
            .InitialDirectory = Me.TextBoxSYTU.Text
            '[ファイルの種類]に表示される選択肢を指定する
            .Filter = _
                "bak files (*.bak)|*.bak|All files (*.*)|*.*"
            '[ファイルの種類]ではじめに選択されるものを指定する
            .FilterIndex = 1

            'ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
            .RestoreDirectory = True
        End With

        If OFD.ShowDialog() = DialogResult.OK Then
            '選択されたファイルの取得（フルパス）
            Me.TextBoxSYTU.Text = OFD.FileName
        End If

    End Sub


    Private Sub ButtonR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonR.Click
        Dim KAKUNIN As DialogResult
        Dim strFILENAME As String
        Dim strFILEFULLNAME As String
        Dim strBACKUPFILE As String

        '●　復元開始
        strBACKUPFILE = Me.TextBoxSYTU.Text
        'バックアップファイルの指定チェック
        If Trim(strBACKUPFILE) = "" Then
            MessageBox.Show(strBACKUPFILE & vbCr & vbCr & "バックアップファイルが指定されていません。", _
                            "バックアップファイルが指定されていません。", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Not System.IO.File.Exists(strBACKUPFILE) Then
            MessageBox.Show(strBACKUPFILE & vbCr & vbCr & "ファイルが存在しません。", _
                            "ファイルが存在しません。", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The file name must start with CfFlKanri_ and the full path must end with .bak. Or
        ' evaluates both tests, and failing either one rejects the file.
        If Not Microsoft.VisualBasic.Left(System.IO.Path.GetFileName(strBACKUPFILE), 10) = "CfFlKanri_" Or _
           Not Microsoft.VisualBasic.Right(strBACKUPFILE, 4) = ".bak" Then

            MessageBox.Show(strBACKUPFILE & vbCr & vbCr & "バックアップファイルのファイル名ではありません。", _
                            "バックアップファイルではありません。", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        strFILENAME = System.IO.Path.GetFileName(strBACKUPFILE)
        strFILEFULLNAME = System.IO.Path.GetFullPath(strBACKUPFILE)

        KAKUNIN = _
            MessageBox.Show(strFILENAME & vbCr & vbCr & " 上記バックアップファイルで復元しますか？" _
                            , "復元しますか？" _
                            , MessageBoxButtons.YesNo _
                            , MessageBoxIcon.Question _
                            , MessageBoxDefaultButton.Button1)

        If KAKUNIN = Windows.Forms.DialogResult.Yes Then
            ' Overwrite True replaces the live database file outright with the backup's bytes. No
            ' compaction or copy of the current file is made first.
            System.IO.File.Copy(strBACKUPFILE, Form1.ClaDbSubs.StrDbFile, True)

            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
            MessageBox.Show(strFILENAME & vbCr & vbCr & "データベースを復元しました。", _
                            "復元 完了", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)

            ' Answering No skips this block, so the form stays open and the user can pick another
            ' file.
            Me.Close()

            Exit Sub

        End If

    End Sub

    Private Sub ButtonSYTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSYTU.Click
        'バックアップの「出力先」の「参照」ボタン
        'フォルダ選択が必要な時の処理

        'ダイアログボックスのインスタンスを生成
        Dim STRFLD As String
        Dim fbd As New FolderBrowserDialog()
        STRFLD = Me.TextBoxSYTU.Text   'テキストボックスに初期値がある場合は、初期値を設定

        '初期表示の設定
        'テキストボックスの文字がディレクトリのパスを表しているとき以外は
        '初期表示が設定されないようにする
        If System.IO.Directory.Exists(STRFLD) Then
            '初期表示の設定
        Else
            ' SelectedPath is only set when the text names an existing folder; otherwise the
            ' dialog opens at its default location.
            STRFLD = ""
        End If
        fbd.SelectedPath = STRFLD

        '新しいフォルダを作成するボタンの表示を行わないようにする
        fbd.ShowNewFolderButton = False

        'ダイアログの表題（説明ラベルテキスト）設定
        fbd.Description = "バックアップファイルの出力先フォルダを選択して下さい。"

        'ダイアログボックスを表示する
        If fbd.ShowDialog() = DialogResult.OK Then
            'テキストボックスにパスをセットする
            Me.TextBoxSYTU.Text = fbd.SelectedPath
        End If

    End Sub


    ''' <summary>
    ''' Opens Explorer on the backup folder. In backup mode that is the typed folder; in restore
    ''' mode it is the folder containing the chosen file.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim STRBACKUPFLD As String

        Select Case Me.SW
            Case "BACKUP"

                STRBACKUPFLD = Me.TextBoxSYTU.Text

            Case "復元"

                If Trim(Me.TextBoxSYTU.Text) <> "" Then
                    ' GetDirectoryName takes the folder part of the file path. If the box is
                    ' blank, STRBACKUPFLD stays Nothing.
                    STRBACKUPFLD = System.IO.Path.GetDirectoryName(Me.TextBoxSYTU.Text)
                End If

            Case Else

                Exit Sub

        End Select

        'フォルダ名の後ろに\の記号がなければ付加する。
        If STRBACKUPFLD <> "" AndAlso Not STRBACKUPFLD.Substring(STRBACKUPFLD.Length - 1, 1) = "\" Then
            STRBACKUPFLD = STRBACKUPFLD & "\"
        End If

        If System.IO.Directory.Exists(STRBACKUPFLD) Then

        Else

            'フォルダが存在しないときの処理
            MessageBox.Show(STRBACKUPFLD & vbCr & vbCr & "フォルダが存在しません。", _
                                          "フォルダが存在しません。", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        ' /root opens Explorer with this folder as its root. The quotes keep a path containing
        ' spaces as one argument; the trailing "\" is left off, or it would escape the closing quote.
        System.Diagnostics.Process.Start("EXPLORER.EXE", "/root,""" & STRBACKUPFLD.TrimEnd("\"c) & """")
    End Sub

End Class
