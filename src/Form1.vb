Imports System.Text

''' <summary>
''' The main window. It lists the files of the chosen 管理, registers the 識別名 (folders whose files
''' are extracted, hashed and stored), shows the duplicates, and opens the export, order and backup
''' dialogs.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The folder of the history and layout files of Form一覧表, ending in "\".
    ''' </summary>
    Public SagyuDir As String = Application.StartupPath & "\"
    ''' <summary>
    ''' True after a committed change, so that leaving offers a backup.
    ''' </summary>
    Public BackupSW As Boolean = False
    ''' <summary>
    ''' The encoding of the text exports, as the HTML header says.
    ''' </summary>
    Public EncDefo As String = "Shift_JIS"
    Public ClaDbSubs As New Class共通＿DB

    Private obj関連DataGridView As New Class共通＿DataGridView関連
    Private obj雑用 As New Class共通＿雑用
    Private TxtBoxDragDropFDR As New Class共通＿ドラッグドロップ＿フォルダ複数
    ''' <summary>
    ''' Made anew for each registration, since its stop flag is never reset.
    ''' </summary>
    Private obj抽出処理 As Classファイル名の抽出

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Location = My.Settings.FormLocation
        obj関連DataGridView.FormSW = 1
        obj関連DataGridView.Bind(DataGridView1, ContextMenuStrip1, ToolStripMenuItem3, Label2,
                                 ToolStripProgressBar1, ToolStripStatusLabel1, Button1)
        TxtBoxDragDropFDR.Bind(TextBox2)
        ToolStripProgressBar1.Visible = False
        KanriHyouji()
        SkbtHyouji(0)
    End Sub

    ''' <summary>
    ''' Leaving after changes offers a backup first; the window's place is kept.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If BackupSW Then
            If MessageBox.Show("データベースが変更されています。" & vbCr & vbCr & "バックアップしますか？", "バックアップ",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                BackUp("BACKUP")
            End If
        End If
        If WindowState = FormWindowState.Normal Then My.Settings.FormLocation = Location
    End Sub

#Region "管理名"
    ''' <summary>
    ''' Loads the 管理名 and selects the one kept in My.Settings.KanriID, else the first.
    ''' </summary>
    Private Sub KanriHyouji()
        LabelMOTO.Text = ""
        ClaDbSubs.DbGetSqlComboBox(0, ComboBox1)
        ComboBox1.SelectedIndex = Array.IndexOf(ClaDbSubs.KanriDmID, My.Settings.KanriID, 0, ClaDbSubs.KanriSu)
        If ComboBox1.SelectedIndex < 0 And ClaDbSubs.KanriSu > 0 Then ComboBox1.SelectedIndex = 0
        If ComboBox1.SelectedIndex < 0 Then ListHyouji()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        My.Settings.KanriID = ClaDbSubs.KanriDmID(ComboBox1.SelectedIndex)
        LabelMOTO.Text = ClaDbSubs.KanriMei(ComboBox1.SelectedIndex)
        ListHyouji()
    End Sub

    ''' <summary>
    ''' The new 管理 gets the ID and the 表示順 one past the largest.
    ''' </summary>
    Private Sub ButtonKanriAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKanriAdd.Click
        If Trim(TextBoxKanri.Text) = "" Then
            MessageBox.Show("管理名 を 入力して下さい。", "[管理名の追加]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBoxKanri.Select()
            Exit Sub
        End If
        Dim ID As Integer = ClaDbSubs.HyoujiMax("M管理名", "管理ID") + 1
        If SqlJikkou(New String() {"Insert Into M管理名 (管理ID,管理名,表示順) Values (?,?,?)"},
                     ID, Trim(TextBoxKanri.Text), ClaDbSubs.HyoujiMax("M管理名", "表示順") + 1) Then Exit Sub
        TextBoxKanri.Text = ""
        My.Settings.KanriID = ID
        KanriHyouji()
    End Sub

    ''' <summary>
    ''' Deletes the chosen 管理 with its 識別名 and their paths and folders, in one transaction.
    ''' </summary>
    Private Sub ButtonKanriDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKanriDel.Click
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If MessageBox.Show("管理名 「" & LabelMOTO.Text & "」 と その識別名を 削除しますか？", "[管理名の削除]",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        SqlJikkou(New String() {"Delete From T2パス Where 識別ID In (Select 識別ID From T1識別名 Where 管理ID = ?)",
                                "Delete From T3フォルダ Where 識別ID In (Select 識別ID From T1識別名 Where 管理ID = ?)",
                                "Delete From T1識別名 Where 管理ID = ?",
                                "Delete From M管理名 Where 管理ID = ?"}, My.Settings.KanriID)
        KanriHyouji()
        SkbtHyouji(0)
    End Sub

    Private Sub 表示順ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 管理名表示順ToolStripMenuItem.Click, 識別名表示順ToolStripMenuItem.Click
        Dim F As New Form表示順
        F.Opener = Me
        F.MnuSW = CType(sender, ToolStripMenuItem).Tag
        F.ShowDialog(Me)
        F.Dispose()
        KanriHyouji()
        SkbtHyouji(SkbtID())
    End Sub
#End Region

#Region "ファイル一覧"
    ''' <summary>
    ''' Shows the files of the chosen 管理; the grid's columns are those of GetPassF1Data, which the
    ''' export reads by index.
    ''' </summary>
    Private Sub ListHyouji()
        Dim DtTbl As New DataTable
        Dim TblRcSu As Integer
        ClaDbSubs.GetPassF1Data(My.Settings.KanriID, DtTbl, TblRcSu)
        DataGridView1.DataSource = DtTbl
        ListSettei()
        obj関連DataGridView.GyouSu()
    End Sub

    ''' <summary>
    ''' The columns of the list: 別名 alone can be typed in.
    ''' </summary>
    Private Sub ListSettei()
        DGVset(DataGridView1, New Integer() {1, 2, 4, 5, 6, 7, 8, 9, 10, 14}, New Integer() {My.Settings.Fairumei0Width, My.Settings.Betumei0Width}, 4)
        DataGridView1.Columns(2).ReadOnly = False
    End Sub

    ''' <summary>
    ''' Shows the columns Hyouji, the first of them with the widths Haba, and right-aligns column Migi.
    ''' </summary>
    Private Sub DGVset(ByVal Dgv As DataGridView, ByVal Hyouji() As Integer, ByVal Haba() As Integer, ByVal Migi As Integer)
        For Each col As DataGridViewColumn In Dgv.Columns
            col.Visible = Array.IndexOf(Hyouji, col.Index) >= 0
            col.ReadOnly = True
        Next
        For i As Integer = 0 To Haba.Length - 1
            Dgv.Columns(Hyouji(i)).Width = Haba(i)
        Next
        Dgv.Columns(Migi).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dgv.Columns(Migi).SortMode = DataGridViewColumnSortMode.Programmatic
    End Sub

    ''' <summary>
    ''' A click on the shown size sorts by the hidden サイズ before it, and a second click reverses
    ''' the order, as Form抽出確認＿ファイル名 does.
    ''' </summary>
    Private Sub DataGridView_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick, DataGridView2.ColumnHeaderMouseClick, DataGridView3.ColumnHeaderMouseClick
        Dim Dgv As DataGridView = sender
        If Dgv.Columns(e.ColumnIndex).SortMode <> DataGridViewColumnSortMode.Programmatic Then Exit Sub
        Dim Retu As DataGridViewColumn = Dgv.Columns(e.ColumnIndex - 1)
        If Retu.Equals(Dgv.SortedColumn) And Dgv.SortOrder = SortOrder.Ascending Then
            Dgv.Sort(Retu, ComponentModel.ListSortDirection.Descending)
        Else
            Dgv.Sort(Retu, ComponentModel.ListSortDirection.Ascending)
        End If
        Dgv.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = Dgv.SortOrder
    End Sub

    ''' <summary>
    ''' The widths of the file name and 別名 columns are kept as they are changed.
    ''' </summary>
    Private Sub DataGridView_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnWidthChanged, DataGridView2.ColumnWidthChanged, DataGridView3.ColumnWidthChanged
        Select Case True
            Case sender Is DataGridView1 And e.Column.Index = 1
                My.Settings.Fairumei0Width = e.Column.Width
            Case sender Is DataGridView1 And e.Column.Index = 2
                My.Settings.Betumei0Width = e.Column.Width
            Case sender Is DataGridView2 And e.Column.Index = 1
                My.Settings.Fairumei2Width = e.Column.Width
            Case sender Is DataGridView3 And e.Column.Index = 2
                My.Settings.Fairumei3Width = e.Column.Width
            Case sender Is DataGridView3 And e.Column.Index = 3
                My.Settings.Betumei3Width = e.Column.Width
        End Select
    End Sub

    ''' <summary>
    ''' An 別名 typed in column 2 is kept in T4ファイル名 for that row's ファイルID.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        If e.ColumnIndex <> 2 Or e.RowIndex < 0 Then Exit Sub
        SqlJikkou(New String() {"Update T4ファイル名 Set 別名 = ? Where ファイルID = ?"},
                  DataGridView1(2, e.RowIndex).Value.ToString, DataGridView1(11, e.RowIndex).Value)
    End Sub

    Private Sub 検索ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 検索ToolStripMenuItem.Click, Button1.Click
        Dim A As New Form1検索
        A.Opener = Me
        If A.ShowDialog(Me) = DialogResult.OK Then
            TabControl1.SelectedTab = TabPage1
            If obj関連DataGridView.SerMoji(1, 0, A.TextBox1.Text, A.CheckBox1.Checked) = 0 Then
                MessageBox.Show(A.TextBox1.Text & vbCr & vbCr & "該当するファイル名は有りませんでした。", "検索結果 0件", MessageBoxButtons.OK)
            End If
            ' SerMoji binds the grid to a copy, which brings back every column.
            ListSettei()
        End If
        A.Dispose()
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex >= 0 Then Hiraku(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Opens the row's file in its folder, on whichever drive now holds its volume serial.
    ''' </summary>
    Private Sub Hiraku(ByVal Gyou As Integer)
        Dim X As New ClassDrvChk(New String() {""})
        X.Hiraku(DataGridView1(1, Gyou).Value.ToString, DataGridView1(9, Gyou).Value.ToString,
                 DataGridView1(10, Gyou).Value.ToString, DataGridView1(14, Gyou).Value.ToString)
        X.Dispose()
    End Sub
#End Region

#Region "識別名"
    ''' <summary>
    ''' Loads the 識別名 and selects the one with ID SbID; with none, the panel is cleared.
    ''' </summary>
    Private Sub SkbtHyouji(ByVal SbID As Integer)
        ClaDbSubs.DbGetSql2ComboBox(1, ComboBox2)
        ComboBox2.SelectedIndex = Array.IndexOf(ClaDbSubs.SkbtDmID, SbID, 0, ClaDbSubs.SkbtSu)
        If ComboBox2.SelectedIndex < 0 Then
            TextBox1.Text = ""
            TextBox2.Text = ""
            ListBox2.Items.Clear()
            DataGridView2.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The chosen 識別名's ID, or 0.
    ''' </summary>
    Private Function SkbtID() As Integer
        If ComboBox2.SelectedIndex < 0 Then Return 0
        Return ClaDbSubs.SkbtDmID(ComboBox2.SelectedIndex)
    End Function

    ''' <summary>
    ''' Fills the panel from the chosen 識別名 and shows its folders and files.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Dim i As Integer = ComboBox2.SelectedIndex
        If i < 0 Then Exit Sub
        TextBox1.Text = ClaDbSubs.SkbtMei(i)
        TextBox2.Text = ClaDbSubs.SkbtFold(i)
        CheckBox1.Checked = ClaDbSubs.SkbtSubDr(i)
        CheckBox2.Checked = ClaDbSubs.SkbtKakushi(i)
        ClaDbSubs.DbGetForda(ClaDbSubs.SkbtDmID(i), ListBox2)
        Dim DtTbl As New DataTable
        Dim TblRcSu As Integer
        ClaDbSubs.GetT2PassData(ClaDbSubs.SkbtDmID(i), DtTbl, TblRcSu)
        DataGridView2.DataSource = DtTbl
        DGVset(DataGridView2, New Integer() {1, 3, 4, 5, 6, 7, 8, 9}, New Integer() {My.Settings.Fairumei2Width}, 3)
    End Sub

    Private Sub ButtonSansyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSansyou.Click
        Dim ViewDailog As New Class共通＿参照ボタン＿フォルダ複数読込
        ViewDailog.Click(TextBox2, My.Settings.DialogFL)
        ViewDailog.Dispose()
    End Sub

    Private Sub ButtonKakunin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKakunin.Click
        Dim txtFd() As String = Nothing
        Dim txtBs() As String = Nothing
        If obj雑用.DirTxtChk(TextBox2, "抽出確認", "フォルダ", txtFd, txtBs) Then Exit Sub
        Dim F As New Form抽出確認＿ファイル名
        F.TxtFL = txtFd
        F.BooSUBDR = CheckBox1.Checked
        F.BooKAKUSHI = CheckBox2.Checked
        F.Opener = Me
        F.Disp("抽出ファイル確認 " & TextBox1.Text)
        F.ShowDialog(Me)
        F.Dispose()
    End Sub

    ''' <summary>
    ''' Registers a new 識別名 under the chosen 管理, or re-registers the chosen one under its ID: the
    ''' folders are checked, their files extracted and hashed, then the 識別名 and its paths stored.
    ''' </summary>
    Private Sub ButtonTouroku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTouroku.Click, ButtonSyusei.Click
        Dim Syusei As Boolean = sender Is ButtonSyusei
        Dim strQ As String = CType(sender, Button).Text
        If Syusei And ComboBox2.SelectedIndex < 0 Or Not Syusei And ComboBox1.SelectedIndex < 0 Then
            MessageBox.Show(If(Syusei, "識別名", "管理名") & " を 選んで下さい。", "[" & strQ & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If Trim(TextBox1.Text) = "" Then
            MessageBox.Show("識別名 を 入力して下さい。", "[" & strQ & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBox1.Select()
            Exit Sub
        End If
        Dim txtFd() As String = Nothing
        Dim txtBs() As String = Nothing
        If obj雑用.DirTxtChk(TextBox2, strQ, "フォルダ", txtFd, txtBs) Then Exit Sub

        Jikkou(True)
        Dim fname As New StringBuilder
        Dim Pasfnm As New StringBuilder
        Dim Ztxt2Fd As New ArrayList
        Dim DtTbl As New DataTable
        Dim DrvNm() As String = Nothing
        Dim DrvSn() As String = Nothing
        Dim ID As Integer = SkbtID()
        obj抽出処理 = New Classファイル名の抽出
        Dim ErrSW As Boolean = obj抽出処理.CyuSyori(ToolStripProgressBar1, ToolStripStatusLabel1, txtFd, CheckBox1.Checked, CheckBox2.Checked, fname, Pasfnm, Ztxt2Fd)
        If Not ErrSW And fname.Length > 0 Then
            Dim Sep() As String = {vbCrLf}
            ErrSW = obj抽出処理.DtTbl2Set(ToolStripProgressBar1, ToolStripStatusLabel1,
                                          fname.ToString.Split(Sep, StringSplitOptions.RemoveEmptyEntries),
                                          Pasfnm.ToString.Split(Sep, StringSplitOptions.RemoveEmptyEntries), txtFd, DtTbl, DrvNm, DrvSn)
            If Not ErrSW Then
                If Syusei Then
                    ErrSW = SqlJikkou(New String() {"Update T1識別名 Set 識別名 = ?, フォルダ指定 = ?, サブフォルダ = ?, 隠しフォルダ = ? Where 識別ID = ?"},
                                      Trim(TextBox1.Text), TextBox2.Text, CheckBox1.Checked, CheckBox2.Checked, ID)
                Else
                    ID = ClaDbSubs.HyoujiMax("T1識別名", "識別ID") + 1
                    ErrSW = SqlJikkou(New String() {"Insert Into T1識別名 (識別ID,識別名,表示順,フォルダ指定,管理ID,サブフォルダ,隠しフォルダ) Values (?,?,?,?,?,?,?)"},
                                      ID, Trim(TextBox1.Text), ClaDbSubs.HyoujiMax("T1識別名", "表示順") + 1, TextBox2.Text,
                                      My.Settings.KanriID, CheckBox1.Checked, CheckBox2.Checked)
                End If
                If Not ErrSW Then ErrSW = ClaDbSubs.PutPassData(ID, Ztxt2Fd, DtTbl, DrvNm, DrvSn)
                If Not ErrSW Then ToolStripStatusLabel1.Text = "識別名 「" & Trim(TextBox1.Text) & "」 を 登録しました。（" & DtTbl.Rows.Count & " ファイル）"
            End If
        End If
        obj抽出処理.Dispose()
        obj抽出処理 = Nothing
        Jikkou(False)
        SkbtHyouji(ID)
        ListHyouji()
    End Sub

    Private Sub ButtonCyudan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCyudan.Click
        If obj抽出処理 IsNot Nothing Then obj抽出処理.Cyudan()
    End Sub

    ''' <summary>
    ''' While a registration runs, only its stop button answers.
    ''' </summary>
    Private Sub Jikkou(ByVal SW As Boolean)
        MenuStrip1.Enabled = Not SW
        PanelKanri.Enabled = Not SW
        PanelSkbt.Enabled = Not SW
        ButtonCyudan.Enabled = SW
        Cursor = If(SW, Cursors.WaitCursor, Cursors.Default)
    End Sub

    ''' <summary>
    ''' Deletes the chosen 識別名 with its paths and folders, in one transaction.
    ''' </summary>
    Private Sub ButtonSakujyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSakujyo.Click
        If ComboBox2.SelectedIndex < 0 Then Exit Sub
        If MessageBox.Show("識別名 「" & TextBox1.Text & "」 を 削除しますか？", "[識別名の削除]",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        SqlJikkou(New String() {"Delete From T2パス Where 識別ID = ?", "Delete From T3フォルダ Where 識別ID = ?",
                                "Delete From T1識別名 Where 識別ID = ?"}, SkbtID())
        SkbtHyouji(0)
        ListHyouji()
    End Sub
#End Region

#Region "重複ファイル"
    ''' <summary>
    ''' Lists the 管理's files so that equal ones stand together: by SHA-1 ("H") or by file name ("F").
    ''' </summary>
    Private Sub ButtonJyufuku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonJyufuku1.Click, ButtonJyufuku2.Click
        Dim DtTbl As New DataTable
        Dim TblRcSu As Integer
        ClaDbSubs.GetPassGfData(If(sender Is ButtonJyufuku1, "H", "F"), My.Settings.KanriID, DtTbl, TblRcSu)
        DataGridView3.DataSource = DtTbl
        DGVset(DataGridView3, New Integer() {2, 3, 5, 6, 7, 8, 9, 10, 11, 15}, New Integer() {My.Settings.Fairumei3Width, My.Settings.Betumei3Width}, 5)
        Label3.Text = "全 " & TblRcSu & " 件"
    End Sub
#End Region

#Region "メニュー"
    Private Sub 一覧表出力ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HTMLToolStripMenuItem.Click, EXCELToolStripMenuItem.Click, CSVToolStripMenuItem.Click, TABToolStripMenuItem.Click, XMLToolStripMenuItem.Click
        Dim F As New Form一覧表
        F.Opener = Me
        F.SW = CType(sender, ToolStripMenuItem).Tag
        F.ShowDialog(Me)
        F.Dispose()
    End Sub

    Private Sub バックアップToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles バックアップToolStripMenuItem.Click, 復元ToolStripMenuItem.Click
        BackUp(CType(sender, ToolStripMenuItem).Tag)
    End Sub

    ''' <summary>
    ''' Backs the database up ("BACKUP") or restores it ("復元"); the lists then show what it holds.
    ''' </summary>
    Private Sub BackUp(ByVal SW As String)
        Dim F As New FormBackUp
        F.Opener = Me
        F.SW = SW
        F.ShowDialog(Me)
        F.Dispose()
        If SW = "復元" Then
            KanriHyouji()
            SkbtHyouji(0)
        End If
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Runs new SQL in one transaction, giving the "?" of each statement the values Prm from the
    ''' first. Returns True on error, as the DB class does, and sets BackupSW after a commit.
    ''' </summary>
    Private Function SqlJikkou(ByVal StrSQL() As String, ByVal ParamArray Prm() As Object) As Boolean
        Dim Cn As New OleDb.OleDbConnection(ClaDbSubs.StrSetuzoku)
        Dim Tx As OleDb.OleDbTransaction = Nothing
        Try
            Cn.Open()
            Tx = Cn.BeginTransaction()
            For Each s As String In StrSQL
                Dim Cmd As New OleDb.OleDbCommand(s, Cn)
                Cmd.Transaction = Tx
                For i As Integer = 0 To s.Split("?"c).Length - 2
                    Cmd.Parameters.AddWithValue("?", Prm(i))
                Next
                Cmd.ExecuteNonQuery()
                Cmd.Dispose()
            Next
            Tx.Commit()
            BackupSW = True
            Return False
        Catch ex As Exception
            If Tx IsNot Nothing Then Tx.Rollback()
            MessageBox.Show("処理できませんでした。" & vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
            Return True
        Finally
            Cn.Close()
            Cn.Dispose()
        End Try
    End Function

End Class
