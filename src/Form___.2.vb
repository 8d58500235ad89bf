''' <summary>
''' Lets the user reorder the rows of a database table chosen by MnuSW, then write the new order
''' back. Load reads the table into DtTblMT and binds a copy to DataGridView1, so DtTblMT stays an
''' untouched snapshot. GyouUP and GyouDown swap the selected row with its neighbour in the bound
''' table and rebind a fresh copy. DataGridView1RC carries the selected row index between the key
''' handlers, clicks, focus changes and the buttons, and MizuIrotuke keeps the highlight on that
''' row. HenkouAri compares column 1 of the grid with the snapshot, and ButtonSTART saves through
''' DbGetSqlPut only when it reports a change.
''' </summary>
Public Class Form表示順
    Public Opener As Form                       '呼び出し元
    ''' <summary>
    ''' "管理名" reads and writes table M管理名, and any other value uses T1識別名; the value also goes into
    ''' the window title and the guidance label.
    ''' </summary>
    Public MnuSW As String
    ''' <summary>
    ''' Snapshot of the table as loaded; the grid is only ever bound to copies, so this keeps the
    ''' original column 1 order for HenkouAri.
    ''' </summary>
    Private DtTblMT As New DataTable
    ''' <summary>
    ''' Index of the row being moved: set by clicks, arrow and Enter keys and the grid losing focus,
    ''' read by GyouUP and GyouDown, then moved along with the row they swap.
    ''' </summary>
    Private DataGridView1RC As Integer
    ''' <summary>
    ''' Row that MizuIrotuke last painted LightCyan; it starts at 0, so the first call whitens row 0
    ''' before highlighting.
    ''' </summary>
    Private DataGridView1iro As Integer
    Private ClaDbSubs As New Class共通＿DB
    Private Sub Form表示順_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Enabled = False

        With Me
            .Text = MnuSW & " 表示順の変更"
            .MinimumSize = .Size
            .StartPosition = FormStartPosition.Manual
            ' Opens 20 pixels below and to the right of Form1, which is why StartPosition is
            ' switched to Manual first.
            .Top = Form1.Top + 20
            .Left = Form1.Left + 20
        End With

        MinimumSize = Size

        If MnuSW = "管理名" Then
            ClaDbSubs.DbGetSqlGet("M管理名", "管理", DtTblMT)
        Else
            ClaDbSubs.DbGetSqlGet("T1識別名", "識別", DtTblMT)
        End If

        ' Binding a copy keeps DtTblMT unchanged, so row swaps never reach the snapshot.
        DataGridView1.DataSource = DtTblMT.Copy()
        ' Must follow the binding, because DGVset addresses columns 0 to 3 of the bound table.
        Call DGVset()
        LineShape12.Visible = False
        LineShape1.Visible = False

        ' The move buttons start disabled; GroupBox1's Enter handler turns them on.
        Button1.Enabled = False
        Button2.Enabled = False
        
        Me.Enabled = True
        Me.Show()
        Me.Refresh()
        ' When KeyPreview starts False, this turns it on, so Form表示順_KeyDown sees keys before the
        ' focused control does.
        KeyPreview = Not KeyPreview
    End Sub
    Private Sub Form表示順_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If MnuSW = "管理名" Then
            Label1.Text = "移動させたい " & MnuSW & "を マウスでチェックし、上,下のボタンで移動させて下さい。"
            ToolStripStatusLabel1.Text = "並び替え後は確定ボタンを押して下さい。"
        Else
            Label1.Text = "移動させたい " & MnuSW & "を マウスでチェックし、上,下のボタンで移動させて下さい。"
            ToolStripStatusLabel1.Text = "並び替え後は確定ボタンを押して下さい。"
        End If
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Drives movement in the grid: Enter and Down step to the next row, Up to the previous one,
    ''' Right on column 2 jumps to Button1, and Escape closes the form from the grid or returns
    ''' focus to the grid from a button.
    ''' </summary>
    Private Sub Form表示順_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim mC, mR As Integer
        Dim sFocused As String

        If DataGridView1.Focused Then
            ' CurrentCell can be Nothing, for example with no rows; the handler then returns
            ' without handling any key.
            Try
                mR = DataGridView1.CurrentCell.RowIndex
                mC = DataGridView1.CurrentCell.ColumnIndex
            Catch ex As Exception
                Err.Clear()
                Exit Sub
            End Try
        End If

        If e.KeyCode = Keys.Enter Then
            sFocused = Me.ActiveControl.Name
            If (sFocused = "DataGridView1") Then
                e.Handled = True
                ' Stops at the last row with e.Handled already set; for example, with 5 rows and
                ' mR = 4, 4 + 1 >= 5 exits.
                If mR + 1 >= DataGridView1.Rows.Count Then
                    Exit Sub
                End If
                ' The remembered index and the highlight move with the current cell, so the
                ' buttons act on the row now shown.
                DataGridView1RC = mR + 1
                DataGridView1.CurrentCell = DataGridView1(mC, DataGridView1RC)
                MizuIrotuke(DataGridView1RC)
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            sFocused = Me.ActiveControl.Name
            If (sFocused = "DataGridView1") Then
                ' Column 2 is the rightmost visible column, so Right leaves the grid only from
                ' there, taking the highlighted row to Button1 in DataGridView1RC.
                If mC = 2 Then
                    e.Handled = True
                    DataGridView1RC = mR
                    MizuIrotuke(DataGridView1RC)
                    Button1.Select()
                End If
            End If
        ElseIf e.KeyCode = Keys.Up Then
            sFocused = Me.ActiveControl.Name
            If (sFocused = "DataGridView1") Then
                e.Handled = True
                If mR <= 0 Then
                    Exit Sub
                End If
                DataGridView1RC = mR - 1
                DataGridView1.CurrentCell = DataGridView1(mC, DataGridView1RC)
                MizuIrotuke(DataGridView1RC)
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Down Then
            sFocused = Me.ActiveControl.Name
            If (sFocused = "DataGridView1") Then
                e.Handled = True
                If mR + 1 >= DataGridView1.Rows.Count Then
                    Exit Sub
                End If
                DataGridView1RC = mR + 1
                DataGridView1.CurrentCell = DataGridView1(mC, DataGridView1RC)
                MizuIrotuke(DataGridView1RC)
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            sFocused = Me.ActiveControl.Name
            If DataGridView1.Focused Then
                e.Handled = True
                Me.Close()
                Exit Sub
            Else
                If sFocused = "Button1" Or sFocused = "Button2" Or sFocused = "ButtonSTART" Or sFocused = "ButtonEND" Then
                    e.Handled = True
                    DataGridView1.Select()
                    Exit Sub
                End If
            End If
        End If
    End Sub
    Private Sub Form表示順_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DtTblMT.Dispose()
        ClaDbSubs.Dispose()
    End Sub

    Private Sub DGVset()
        With DataGridView1
            ' StandardTab makes Tab leave the grid for the next control instead of stepping
            ' between cells.
            .StandardTab = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns(0).Visible = False
            .Columns(3).Visible = False
            .RowHeadersWidth = 25
            .Columns(1).Width = 50
            .Columns(2).Width = 400
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Rows cannot be added or deleted and every cell is read-only, so the move buttons are
            ' the only way to change the data.
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
        End With

        Dim col As DataGridViewColumn
        ' Sorting by header click is off, because a sorted view would break the match between grid
        ' row i and table row i that the swaps and HenkouAri rely on.
        For Each col In DataGridView1.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next col
    End Sub
    
    ''' <summary>
    ''' Marking these keys as input keys keeps them from moving focus: Up lifts the row again, Left
    ''' returns to the grid, and Right does nothing.
    ''' </summary>
    Private Sub Button1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Button1.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.IsInputKey = True
                GyouUP()
            Case Keys.Left
                e.IsInputKey = True
                DataGridView1.Select()
            Case Keys.Right
                e.IsInputKey = True
        End Select
    End Sub
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GyouUP()
    End Sub
    ''' <summary>
    ''' Swaps row DataGridView1RC with the row above, copying every column including column 1, so
    ''' the order values travel with their rows; it does nothing on row 0.
    ''' </summary>
    Private Sub GyouUP()
        Dim Ia As Integer = DataGridView1RC
        If Ia <= 0 Then
            Exit Sub
        End If

        Dim DtTblK As DataTable = DirectCast(DataGridView1.DataSource, DataTable)
        Dim wDtTbl As DataTable = DtTblK.Clone()
        Dim I As Integer
        Dim ii As Integer = DtTblK.Columns.Count - 1
        Dim wRow1, wRow2 As DataRow
        ' Rows made from a schema clone hold both rows' values while the originals are
        ' overwritten.
        wRow1 = wDtTbl.NewRow
        wRow2 = wDtTbl.NewRow
        For I = 0 To ii
            wRow2(I) = DtTblK.Rows(Ia - 1)(I)
            wRow1(I) = DtTblK.Rows(Ia)(I)
        Next
        For I = 0 To ii
            DtTblK.Rows(Ia - 1)(I) = wRow1(I)
            DtTblK.Rows(Ia)(I) = wRow2(I)
        Next
        ' Rebinds to a fresh copy, then empties the previous bound table, which is no longer
        ' displayed.
        DataGridView1.DataSource = DtTblK.Copy()
        DtTblK.Clear()
        wDtTbl.Clear()
        ' Example: moving row 3 up swaps rows 2 and 3 and moves the selection to 2, so repeated
        ' presses keep lifting the same entry.
        DataGridView1RC = Ia - 1
        MizuIrotuke(DataGridView1RC)
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Button2_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Button2.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Down
                e.IsInputKey = True
                GyouDown()
            Case Keys.Left
                e.IsInputKey = True
                DataGridView1.Select()
            Case Keys.Right
                e.IsInputKey = True
        End Select
    End Sub
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GyouDown()
    End Sub
    ''' <summary>
    ''' Mirror of GyouUP for the row below; for example, with 4 rows and DataGridView1RC = 3, the
    ''' check 4 &lt;= 4 exits.
    ''' </summary>
    Private Sub GyouDown()
        Dim Ia As Integer = DataGridView1RC

        If DataGridView1.Rows.Count <= Ia + 1 Then
            Exit Sub
        End If

        Dim DtTblK As DataTable = DirectCast(DataGridView1.DataSource, DataTable)
        Dim wDtTbl As DataTable = DtTblK.Clone()
        Dim I As Integer
        Dim ii As Integer = DtTblK.Columns.Count - 1
        Dim wRow1, wRow2 As DataRow
        wRow1 = wDtTbl.NewRow
        wRow2 = wDtTbl.NewRow
        For I = 0 To ii
            wRow2(I) = DtTblK.Rows(Ia + 1)(I)
            wRow1(I) = DtTblK.Rows(Ia)(I)
        Next
        For I = 0 To ii
            DtTblK.Rows(Ia + 1)(I) = wRow1(I)
            DtTblK.Rows(Ia)(I) = wRow2(I)
        Next
        DataGridView1.DataSource = DtTblK.Copy()
        DtTblK.Clear()
        wDtTbl.Clear()
        DataGridView1RC = Ia + 1
        MizuIrotuke(DataGridView1RC)
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Moves the LightCyan highlight across columns 1 to 3 of row iy after whitening the previous
    ''' row; iy must be a valid row index or the indexer throws.
    ''' </summary>
    Private Sub MizuIrotuke(ByVal iy As Integer)
        If DataGridView1iro <> -1 Then
            DataGridView1(1, DataGridView1iro).Style.BackColor = Color.White
            DataGridView1(2, DataGridView1iro).Style.BackColor = Color.White
            DataGridView1(3, DataGridView1iro).Style.BackColor = Color.White
        End If

        DataGridView1(1, iy).Style.BackColor = Color.LightCyan
        DataGridView1(2, iy).Style.BackColor = Color.LightCyan
        DataGridView1(3, iy).Style.BackColor = Color.LightCyan
        DataGridView1iro = iy
    End Sub
    
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' クリックされたセルの行インデックスを取得し、行選色付け処理関数で行に色を付ける
        DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        MizuIrotuke(DataGridView1RC)
    End Sub
    ''' <summary>
    ''' LineShape1 and LineShape12 are visible only while the grid has focus.
    ''' </summary>
    Private Sub DataGridView1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        LineShape1.Visible = True
        LineShape12.Visible = True
        Try
            ' Reselects the remembered row as the current one, so that Leave keeps it. If that index is
            ' out of range, it falls back to 0.
            DataGridView1.CurrentCell = DataGridView1(2, DataGridView1RC)
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
        Me.Refresh()
    End Sub
    Private Sub DataGridView1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        LineShape1.Visible = False
        LineShape12.Visible = False
        Try
            ' Remembers the row the user was on, so the buttons that take focus next move that
            ' row.
            DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
        DataGridView1.ClearSelection()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The move buttons are enabled only while focus is inside GroupBox1.
    ''' </summary>
    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
        Button1.Enabled = True
        Button2.Enabled = True
    End Sub
    Private Sub GroupBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Leave
        Button1.Enabled = False
        Button2.Enabled = False
    End Sub

    ''' <summary>
    ''' Writes the whole grid to the table chosen by MnuSW only when HenkouAri finds a changed
    ''' order, and closes the form in either case.
    ''' </summary>
    Private Sub ButtonSTART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSTART.Click
        If HenkouAri() Then
            If MnuSW = "管理名" Then
                ClaDbSubs.DbGetSqlPut("M管理名", "管理", DataGridView1)
                MessageBox.Show("管理名の 表示順を 変更しました。", "確定完了")
            Else
                ClaDbSubs.DbGetSqlPut("T1識別名", "識別", DataGridView1)
                MessageBox.Show("識別名の 表示順を 変更しました。", "確定完了")
            End If
            Me.Close()
        Else
            MessageBox.Show("変更された箇所は有りません。", "変更箇所無し")
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' With pending changes it asks first; No is the default button and keeps the form open.
    ''' </summary>
    Private Sub ButtonEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEND.Click
        If HenkouAri() Then
            Dim Msg As String = "変更箇所が有りますが確定せずに戻りますか？"
            Dim rc As DialogResult = MessageBox.Show(Msg, "確定せずに戻りますか？", MessageBoxButtons.YesNo _
                   , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If rc = DialogResult.No Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Walks the grid and the snapshot in step and returns True at the first row whose column 1
    ''' differs. For example, loaded values 1,2,3 become 1,3,2 after the third row moves up, so row
    ''' 1 compares 3 with 2. Moving it back restores 1,2,3 and reports no change. Both sides go
    ''' through CInt, so column 1 must convert to Integer.
    ''' </summary>
    Private Function HenkouAri() As Boolean
        Dim CheckFlg As Boolean = False
        Dim mNc, mNn As Integer
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            mNc = CInt(DataGridView1.Item(1, i).Value)
            mNn = CInt(DtTblMT.Rows(i).Item(1))
            If mNc <> mNn Then
                CheckFlg = True
                Exit For
            End If
        Next
        Return CheckFlg
    End Function

End Class
