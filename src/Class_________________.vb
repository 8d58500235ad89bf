' Collects several folder paths in a multiline text box, one per line, by showing a folder dialog
' again and again. Click first rewrites the text box with what obj雑用.ketuDel hands back, then
' loops. Each pass picks a starting folder from the text box's last line, else from BtnFL, else
' from the system drive root, shows the dialog and appends the choice. The loop ends on Cancel or
' when the same folder is confirmed twice in a row, and an already listed folder only plays a
' sound. BtnFL is ByRef and carries the last appended folder back to the caller.
Option Strict On
Option Explicit On
Public Class Class共通＿参照ボタン＿フォルダ複数読込
    Implements IDisposable
    Private obj雑用 As New Class共通＿雑用

    ''' <summary>
    ''' 参照ボタン_クリック
    ''' </summary>
    ''' <param name="TxtBx"></param>
    ''' <param name="BtnFL"></param>
    ''' <remarks></remarks>
    Public Sub Click(ByVal TxtBx As TextBox, ByRef BtnFL As String)

        Dim FD As FolderBrowserDialog
        Dim i As Integer
        Dim str As String
        Dim strFL As String = ""
        Dim dlog As String
        Dim dlogOld As String = ""

        'クリア。
        Call obj雑用.ketuDel(TxtBx, strFL)
        ' The box is refilled with the strFL that ketuDel produced, and the caret moves to the end
        ' so the last line is visible.
        TxtBx.Clear()
        TxtBx.Text = strFL
        TxtBx.SelectionStart = TxtBx.TextLength
        TxtBx.Select()
        TxtBx.ScrollToCaret()

        ' One dialog serves every pass and is disposed once, after the loop.
        FD = New FolderBrowserDialog

        Do
            'テキストボックスの最下行取込。
            str = obj雑用.strTxtBxBtmChi(TxtBx.Text)

            With FD
                .Description = "[キャンセル] ボタンで戻ります。"
                .ShowNewFolderButton = False

                'テキストボックスの最下行に文字が有れば。
                If Trim(str) <> "" Then
                    'パス存在チェック。
                    strFL = str
                    ' Any exception in the path handling resets SelectedPath, so the next source
                    ' is tried.
                    Try
                        'パスの末尾が、"\"でなければ追加する。
                        If strFL.Substring(strFL.Length - 1, 1) <> "\" Then
                            strFL = strFL & "\"
                        End If

                        ' A folder that does not exist leaves SelectedPath as it was, so on later
                        ' passes the dialog's previous choice still counts as set and the
                        ' fallbacks are skipped.
                        If System.IO.Directory.Exists(strFL) Then .SelectedPath = strFL
                    Catch ex As Exception
                        'エラー無視のため、ルートフォルダを指定。
                        .SelectedPath = ""
                        Err.Clear()
                    End Try
                    'テキストボックスの最下行のパスが設定されていれば。
                    If .SelectedPath <> "" Then GoTo 変数クリア
                End If

                'Btn取込FLパス有り？。
                If Trim(BtnFL) <> "" Then
                    'パス存在チェック。
                    strFL = BtnFL
                    Try
                        'パスの末尾が、"\"でなければ追加する。
                        If strFL.Substring(strFL.Length - 1, 1) <> "\" Then
                            strFL = strFL & "\"
                        End If

                        If System.IO.Directory.Exists(strFL) Then .SelectedPath = strFL
                    Catch ex As Exception
                        'エラー無視のため、ルートフォルダを指定。
                        .SelectedPath = ""
                        Err.Clear()
                    End Try
                    'テキストボックスの最下行に文字が無くて、前回読込ファイルパス保存文字が有れば。
                    If .SelectedPath <> "" Then GoTo 変数クリア
                End If

                'テキストボックスの最下行に文字が無くて、前回読込ファイルパス保存文字もクリアされていれば。
                'システムFLパス避難。
                strFL = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
                'システムフォルダをルートフォルダにする。
                strFL = Left(strFL, 3)
                Try
                    ' Left with 3 turns a system path such as "C:\Windows\system32" into "C:\",
                    ' the root of that drive.
                    .SelectedPath = strFL
                Catch ex As Exception
                    .SelectedPath = ""
                    'エラー無視のため、ルートフォルダを指定。
                    Err.Clear()
                End Try
                '変数クリア。
変数クリア:

            End With

            'フォルダ選択ダイアログの処理    '（フォルダ選択ダイアログのキャンセルボタンをクリックした時を判断する）
            If FD.ShowDialog = DialogResult.OK Then
                ' The dialog reopens at the last choice, so picking D:\A and then pressing OK
                ' again without changing it returns D:\A twice, which matches dlogOld and ends the
                ' loop.
                dlog = FD.SelectedPath

                '作業後フォルダが作業前フォルダと同じならば。「キャンセル」ボタン。
                If dlog = dlogOld Then Exit Do

                dlogOld = dlog

                '文字列判定処理。
                Dim s() As String = TxtBx.Lines
                Dim SwSame As Boolean = False
                '既読込み文字同文字と置換え。
                For i = 0 To s.GetUpperBound(0)
                    ' Lines are compared upper-cased, so "d:\a" and "D:\A" count as the same
                    ' folder. A match only plays a sound and skips the append.
                    If dlog.ToUpper = s(i).ToUpper Then
                        obj雑用.HajikiOto()
                        SwSame = True
                        Exit For
                    End If
                Next

                If SwSame = False Then
                    'フォルダパス取込。改行して追加。
                    TxtBx.Text += dlog & vbCrLf
                    ' The append uses +=, so earlier lines stay. The caret moves to the end so the
                    ' newest line is visible.
                    TxtBx.SelectionStart = TxtBx.TextLength
                    TxtBx.Select()
                    TxtBx.ScrollToCaret()

                    'フォルダパス退避。次回初期設定に使用。
                    BtnFL = dlog
                End If
            Else
                Exit Do
            End If

        Loop

        FD.Dispose()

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
