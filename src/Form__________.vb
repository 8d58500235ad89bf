' Shows the files found by a file-name extraction in a grid, and opens Explorer on the file in a
' chosen row. The opener sets Opener, TxtFL, BooSUBDR and BooKAKUSHI and calls Disp before the
' form loads. Load then runs the extraction, which fills the two StringBuilders with
' CRLF-separated names and folders. It turns them into a table bound to the grid, and DGVset lays
' out the columns. Enter, double-click, header sort and search all act on that grid. Closing saves
' the first column's width and stops and disposes the three helper objects.
Option Explicit On

Imports System.Text

Public Class Form抽出確認＿ファイル名
    Public Opener As Form
    Public BooSUBDR As Boolean
    Public BooKAKUSHI As Boolean
    '**************************************
    Public TxtFL() As String    '処理対象再帰フォルダー
    '**************************************

    Private obj抽出処理 As New Classファイル名の抽出
    ''' <summary>
    ''' Owns the grid's binding, row count, search and cancel handling once Bind has been called in
    ''' Disp.
    ''' </summary>
    Private obj関連DataGridView As New Class共通＿DataGridView関連
    Private obj雑用 As New Class共通＿雑用

    ''' <summary>
    ''' Set True by header sorting and by a search with hits; only cleared again when Load builds
    ''' the list.
    ''' </summary>
    Private sortSW As Boolean = False

    Private ReturnValue As Boolean

    ''' <summary>
    ''' Filled by CyuSyori as CRLF-separated text, split into fname3 and Pasfnm3, then emptied once
    ''' the grid is bound.
    ''' </summary>
    Private fname As New StringBuilder
    Private Pasfnm As New StringBuilder
    Private fname3() As String
    Private Pasfnm3() As String

    ''' <summary>
    ''' Row that was current when the grid last lost focus, reselected when it regains focus.
    ''' </summary>
    Private DataGridView1RC As Integer
    ''' <summary>
    ''' The row Enter was pressed on, kept before the grid moves down on it.
    ''' </summary>
    Private EnterRC As Integer

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Must run after Opener is set, because the form is placed 20 pixels right of and below it.
    ''' </summary>
    Public Sub Disp(ByVal Hyoudai As String)
        Call obj関連DataGridView.Bind(Me.DataGridView1, _
                                      Me.ContextMenuStrip2, _
                                      Me.ToolStripMenuItem3, _
                                      Me.Label2, _
                                      Me.ToolStripProgressBar1, _
                                      Me.ToolStripStatusLabel1, _
                                      Me.Button1)

        'Form_Dataに設定されたタイトル表題を設定します
        Me.Text = Hyoudai

        With Me
            '大きさを親の大きさに設定する
            .MinimumSize = .Size
            .Size = Opener.Size
            '位置を手動にする
            .StartPosition = FormStartPosition.Manual
            '親のTop、LeftにDiff分を加算して、親上に表示させる
            .Top = Opener.Top + 20
            .Left = Opener.Left + 20
            ' Set after the Opener size, so the final width and height come from Form1, not from
            ' Opener.
            .Width = Form1.Width
            .Height = Form1.Height
        End With

        ' Flips rather than sets, so one call on a default form turns key preview on; the KeyPress
        ' handler only sees Enter and Escape while it is on.
        Me.KeyPreview = Not Me.KeyPreview
    End Sub

    Private Sub Form抽出確認＿ファイル名_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The menu and grid stay disabled while the extraction runs, so search can't start on a
        ' grid that has no rows yet.
        MenuStrip1.Enabled = False
        DataGridView1.Enabled = False
        Show()
        Refresh()
        '中断ボタンの判定フラグ

        Cursor = Cursors.WaitCursor

        Dim CyudanSW As Boolean
        Dim MySyutokuAryLis As New ArrayList
        'fnamとPasfnmが出来る。
        CyudanSW = obj抽出処理.CyuSyori(ToolStripProgressBar1, _
                                            ToolStripStatusLabel1, _
                                            TxtFL, _
                                            BooSUBDR, _
                                            BooKAKUSHI, _
                                            fname, _
                                            Pasfnm, _
                                            MySyutokuAryLis)
        ' CyuSyori returns True when the run was interrupted; nothing is shown then.
        If CyudanSW = True Then
            Cursor = Cursors.Default
            Me.Close()
            '中断を検出、リスト表示を止めてフォームを閉じる
        Else
            MySyutokuAryLis.Clear()
            If fname.Length = 0 Then
                'メッセージは出さない。
                'リスト表示しないだけ
                Me.Close()
            Else
                Dim SeparatingString() As String    '区切り文字列
                SeparatingString = New String() {vbCrLf}
                ' Each name and its folder arrive as one line per file; empty pieces, such as
                ' after a trailing CRLF, are dropped.
                fname3 = fname.ToString.Split(SeparatingString, System.StringSplitOptions.RemoveEmptyEntries)
                Pasfnm3 = Pasfnm.ToString.Split(SeparatingString, System.StringSplitOptions.RemoveEmptyEntries)

                sortSW = False

                Dim moto As DataTable = New DataTable

                'カラムの作成
                ReturnValue = obj抽出処理.DtTbl1Set(ToolStripProgressBar1, _
                                             ToolStripStatusLabel1, fname3, Pasfnm3, moto)
                ' DtTbl1Set signals success with False. The grid gets a copy of the table, so
                ' clearing moto afterwards leaves the grid's rows intact.
                If ReturnValue = False Then
                    DataGridView1.DataSource = moto.Copy

                    'データーグリッドビュー１の設定
                    Call DGVset()

                    'カラムのクリア
                    moto.Clear()
                End If

                Application.DoEvents()

                '検索が有効になる
                MenuStrip1.Enabled = True

                ' Frees the extraction text and arrays, since the grid now holds its own copy.
                Pasfnm.Length = 0
                fname.Length = 0
                fname3 = Nothing
                Pasfnm3 = Nothing

                Dim cIchi1 As Integer = 0
                Dim cIchi2 As Integer = cIchi1

                Call obj関連DataGridView.cIchiSet(cIchi1, cIchi2)

                Call obj関連DataGridView.GyouSu()
                ToolStripStatusLabel1.Text = "注・　隠しファイル及びシステムファイルは含みません。"
            End If
        End If
        Cursor = Cursors.Default
        '抽出が終了したので、フォルダーリストオブジェクトは不要。

        DataGridView1.Enabled = True

        'DataGridView1や、抽出テキストボックス、等にフォーカスが無い場合、
        'Enterを押すとおしっこ音がするのを防ぎます。
        Button1.Select()
    End Sub

    ''' <summary>
    ''' Enter on the grid offers to open the folder of the row Enter was pressed on. Escape either
    ''' closes the form or moves focus from Button1 to the grid.
    ''' </summary>
    Private Sub Form抽出確認＿ファイル名_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        '※'キーとDataGridView1の入力キーと連動
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Dim yy, xx As Integer
            Dim KAKUNIN As System.Windows.Forms.DialogResult
            Dim ctl As System.Windows.Forms.Control
            ctl = Me.ActiveControl
            'DataGridView1の時だけに反応する。
            Select Case ctl.Name
                Case "DataGridView1"
                    e.Handled = True
                    ' EnterRC was stored by PreviewKeyDown before the grid moved down a row.
                    yy = EnterRC
                    xx = DataGridView1.CurrentCell.ColumnIndex
                    ' By the time the form sees Enter, the grid has already moved the current cell
                    ' down one row (but on the last row), so the current cell is put back on the row
                    ' Enter was pressed on.
                    DataGridView1.CurrentCell = DataGridView1(xx, yy)
                    ' Shows the file name from column 0 of that row in the question.
                    KAKUNIN = MessageBox.Show("" _
                                           & DataGridView1(0, yy).Value _
                                           & vbCr & vbCr _
                                           & " フォルダを開きますか？", _
                                           "フォルダを開きますか？", _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Question, _
                                           MessageBoxDefaultButton.Button1)
                    If KAKUNIN = System.Windows.Forms.DialogResult.Yes Then
                        ' FdrOpen uses yy only for its range check; the row it opens is the
                        ' current cell, which was set to yy above.
                        FdrOpen(yy)
                    End If
                    Exit Sub
            End Select
        End If


        'リターンキーの次にEscapeを入力するとおしっこ音がするのを防ぎます。
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            ' Escape closes the form only from the grid; from Button1 it just returns focus to the
            ' grid.
            If Me.DataGridView1.Focused = True Then
                e.Handled = True
                Me.Close()
            End If
            If Me.Button1.Focused = True Then
                e.Handled = True
                Me.DataGridView1.Select()
            End If
        End If

    End Sub

    Private Sub Form抽出確認＿ファイル名_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Columns(0) throws when no table was ever bound, as after an interrupted run or an empty
        ' result, so the width is then not saved.
        Try
            '最初のカラム幅を記憶する
            My.Settings.Fairumei5Width = DataGridView1.Columns(0).Width
        Catch ex As Exception
            Err.Clear()
        End Try
        ' Both helpers are told to stop before any of the three objects is disposed.
        obj関連DataGridView.Cyudan()
        obj抽出処理.Cyudan()
        obj雑用.Dispose()
        obj関連DataGridView.Dispose()
        obj抽出処理.Dispose()
    End Sub

    ''' <summary>
    ''' Expects a table with at least seven columns: four shown and three hidden (4 to 6). It is
    ''' called again after every search because rebinding recreates the columns.
    ''' </summary>
    Private Sub DGVset()
        Dim X As Integer
        Dim HanniFw As Integer = 100
        Dim HanniGw As Integer = 800

        With DataGridView1
            .StandardTab = True
            .MultiSelect = False
            .Columns(0).Frozen = True
            '参照用のテーブルを画面上で非表示
            .Columns(4).Visible = False
            .Columns(5).Visible = False
            .Columns(6).Visible = False

            'カラム幅の初期寸法化
            X = My.Settings.Fairumei5Width
            ' A saved width outside 100 to 800 falls back to 500; for example 50 gives 500 and 300
            ' stays 300.
            If X < HanniFw Or HanniGw < X Then
                .Columns(0).Width = 500
            Else
                .Columns(0).Width = X
            End If
            .Columns(1).Width = 100
            .Columns(2).Width = 115
            .Columns(3).Width = 900

            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            '設定しないと手動ソート出来ない
            .Columns(1).SortMode = DataGridViewColumnSortMode.Programmatic

            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
            .Columns(4).ReadOnly = True
        End With
    End Sub

    ''' <summary>
    ''' Only a click on column 1's header sorts. The sort runs on hidden column 4, and the arrow is
    ''' drawn on column 1.
    ''' </summary>
    Private Sub dataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        sortSW = True
        Dim taisyou As Integer = 1
        Dim CUREnt0 As Integer = 4

        'ヘッダークリックしたカラムが対象列の場合（それ以外は処理しない）
        If e.ColumnIndex = taisyou Then
            '何順で並べるかその初期値
            Dim direction As ComponentModel.ListSortDirection = ComponentModel.ListSortDirection.Ascending

            '既にソートされているカラムをクリックした場合
            If DataGridView1.SortedColumn IsNot Nothing AndAlso DataGridView1.SortedColumn.Equals(DataGridView1.Columns(CUREnt0)) Then
                '既に昇順
                If DataGridView1.SortOrder = SortOrder.Ascending Then
                    '逆順にする
                    direction = ComponentModel.ListSortDirection.Descending
                Else
                    direction = ComponentModel.ListSortDirection.Ascending
                End If
            End If

            '５番目の列によるソート
            DataGridView1.Sort(DataGridView1.Columns(CUREnt0), direction)

            ' ソート実行後のSortOrderで、ソート方向を見る
            If DataGridView1.SortOrder = SortOrder.Ascending Then
                ' 昇順
                DataGridView1.Columns(taisyou).HeaderCell.SortGlyphDirection = SortOrder.Ascending
            Else
                ' 降順
                DataGridView1.Columns(taisyou).HeaderCell.SortGlyphDirection = SortOrder.Descending
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A header double-click gives RowIndex -1, which FdrOpen's range check turns away.
        FdrOpen(e.RowIndex)

    End Sub

    ''' <summary>
    ''' Builds the full path from the folder in column 3 and the name in column 0. It then starts
    ''' Explorer with /select, so that file is highlighted in its folder.
    ''' </summary>
    Private Sub FdrOpen(ByVal iy As Integer)
        Dim ISENtakusan As String = ""
        Dim PASenTakusan As String = ""
        If iy < 0 Or DataGridView1.RowCount - 1 < iy Then Exit Sub
        Try
            Dim ROWix As Integer = DataGridView1.CurrentCell.RowIndex
            ISENtakusan = DataGridView1(0, ROWix).Value
            PASenTakusan = DataGridView1(3, ROWix).Value
            ' A folder without a trailing backslash gets one, so "Dir" plus "a.txt" becomes
            ' "Dir\a.txt". An empty folder makes Substring throw, and the Catch below swallows
            ' that like any other failure.
            If PASenTakusan.Substring(PASenTakusan.Length - 1, 1) <> "\" Then PASenTakusan = PASenTakusan & "\"
            Process.Start("EXPLORER.EXE", "/select,""" & PASenTakusan & ISENtakusan & """")
        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    Private Sub DataGridView1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles DataGridView1.PreviewKeyDown
        ' And evaluates both sides, so the Nothing check only decides the assignment; it does not
        ' guard the Enter test.
        If e.KeyCode = Keys.Enter And DataGridView1.CurrentCell IsNot Nothing Then EnterRC = DataGridView1.CurrentCell.RowIndex
    End Sub

    Private Sub DataGridView1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        ' The two line shapes mark that the grid has focus and are hidden again in Leave.
        LineShape2.Visible = True
        LineShape1.Visible = True
        Try
            ' If the remembered row no longer exists, as after a search shrinks the list, the
            ' throw resets the row to 0.
            DataGridView1(1, DataGridView1RC).Selected = True
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
    End Sub

    Private Sub DataGridView1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        LineShape2.Visible = False
        LineShape1.Visible = False
        Try
            DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
        ' Clearing the selection on leave leaves no row highlighted while another control has
        ' focus.
        DataGridView1.ClearSelection()
    End Sub

    Private Sub 検索ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 検索ToolStripMenuItem.Click
        KensakuDGV()
    End Sub

    ''' <summary>
    ''' Shows the search form modally and, on OK, passes its text and check box to SerMoji on column
    ''' 0 (with 5 as its second value). The returned count decides between keeping the filtered grid
    ''' and showing the zero-hit message.
    ''' </summary>
    Private Sub KensakuDGV()
        Dim kohoCount As Integer
        Dim yomiaragi As String
        Dim FuhyoujiTF As Boolean
        Dim Kessyou As System.Windows.Forms.DialogResult

        Dim A As New Form1検索

        With A
            .Opener = Me
        End With
        Kessyou = A.ShowDialog(Me)
        '検索画面から戻った時の処理
        If Kessyou = DialogResult.OK Then
            Button1.Select()
            '(1)取り出し
            yomiaragi = A.TextBox1.Text

            FuhyoujiTF = A.CheckBox1.Checked
            kohoCount = Me.obj関連DataGridView.SerMoji(0, _
                                                        5, _
                                                        yomiaragi, _
                                                        FuhyoujiTF)
            ' SerMoji binds the grid to a copy, which makes every column anew.
            Call DGVset()
            If 0 < kohoCount Then
                Button1.Select()

                sortSW = True
            Else
                MessageBox.Show(yomiaragi & vbCr & vbCr _
                                & "該当するファイル名は有りませんでした。", _
                                "検索結果 0件", MessageBoxButtons.OK)
            End If
        End If

        ' The search form is disposed whether the dialog returned OK or not, after its text and
        ' check box have been read.
        A.Dispose()
    End Sub


End Class
