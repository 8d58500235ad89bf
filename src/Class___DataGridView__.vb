''' <summary>
''' Wraps a form's DataGridView with a count label, status-bar label and button to add a row-count
''' display, copying of a right-clicked cell's value, and a multi-word search that reorders the
''' bound DataTable so that matching rows come first. Bind must run before any other member, because
''' every handler and method works through the Slave fields it sets. GyouSu caches the row count in
''' zLine, and GyouSu2 reuses it when the current row changes through a click or key-up. The
''' context-menu handlers share strVR and intVR: the right-clicked cell's text and row are stored
''' when the menu opens, then read by the copy item and by the close handler.
''' </summary>
Public Class Class共通＿DataGridView関連
    Implements IDisposable

    Private ChkSW As Boolean
    Public ChkSW2 As Boolean
    ''' <summary>
    ''' Row count cached by GyouSu; GyouSu2 only reads it, so it stays 0 or stale until GyouSu is
    ''' called after the grid is filled.
    ''' </summary>
    Private zLine As Integer

    Private CyudanSW As Boolean

    ''' <summary>
    ''' Text and row index of the last right-clicked cell, kept until the next right-click.
    ''' </summary>
    Private strVR As String
    Private intVR As Integer

    ''' <summary>
    ''' When set to 1, a click in column index 2 sends F2 so that cell enters edit mode.
    ''' </summary>
    Public FormSW As Integer = 0


    Public Sub New()
        ChkSW = False
        ChkSW2 = False
        CyudanSW = False
    End Sub


    Public Sub Cyudan()

        CyudanSW = True

    End Sub

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses follow whichever grid, menu and item Bind assigns
    ''' here.
    ''' </summary>
    Public WithEvents SlaveDataGridView As New DataGridView
    Public WithEvents SlaveContextMenuStrip1 As New ContextMenuStrip
    Public WithEvents SlaveToolStripMenuItem3 As New ToolStripMenuItem
    Private SlaveLabel2 As Label
    Private SlaveToolStripProgressBar1 As ToolStripProgressBar
    Private SlaveToolStripStatusLabel1 As ToolStripStatusLabel
    Private SlaveButton1 As Button

    Public Sub Bind(ByVal SeDataGridView As DataGridView, _
                    ByVal SeContextMenuStrip1 As ContextMenuStrip, _
                    ByVal SeToolStripMenuItem3 As ToolStripMenuItem, _
                    ByVal SeLabel2 As Label, _
                    ByVal SeToolStripProgressBar1 As ToolStripProgressBar, _
                    ByVal SeToolStripStatusLabel1 As ToolStripStatusLabel, _
                    ByVal SeButton1 As Button)

        SlaveDataGridView = SeDataGridView
        SlaveContextMenuStrip1 = SeContextMenuStrip1
        SlaveToolStripMenuItem3 = SeToolStripMenuItem3

        SlaveLabel2 = SeLabel2
        SlaveToolStripProgressBar1 = SeToolStripProgressBar1
        SlaveToolStripStatusLabel1 = SeToolStripStatusLabel1
        SlaveButton1 = SeButton1

        ' Copies exclude header text, and full-row selection is the mode the context-menu handlers
        ' leave and then restore.
        SlaveDataGridView.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    ''' <summary>
    ''' Locks the grid and button during a search; SerMoji calls NyuKai on every return path.
    ''' </summary>
    Private Sub NyuKin()

        SlaveDataGridView.Enabled = False
        SlaveButton1.Enabled = False
    End Sub

    Private Sub NyuKai()

        SlaveDataGridView.Enabled = True
        SlaveButton1.Enabled = True
    End Sub

    Private Sub SlaveDataGridView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlaveDataGridView.Click
        GyouSu2()
        ' Errors such as CurrentCell being Nothing are swallowed, so the click does nothing.
        Try
            If FormSW = 1 Then
                If SlaveDataGridView.CurrentCell.ColumnIndex = 2 Then
                    SendKeys.Send("{F2}")
                End If
            End If

        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    Private Sub SlaveDataGridView_KeyUP(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SlaveDataGridView.KeyUp
        GyouSu2()

    End Sub

    Public Sub GyouSu()
        Try
            zLine = SlaveDataGridView.Rows.Count()
            ' Shown as "全 N 件"; the count is also kept for GyouSu2.
            SlaveLabel2.Text = "全 " & zLine & " 件"
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Public Sub GyouSu2()
        Try
            SlaveLabel2.Text = "全 " & zLine & " 件　" & (SlaveDataGridView.CurrentCell.RowIndex + 1) & "件目 "
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Public Sub cIchiSet(ByRef Ichi As Integer, ByRef Ichi2 As Integer)
        Try
            SlaveDataGridView.Select()
            ' Only Ichi is used; the grid scrolls so row Ichi is at the top, and an out-of-range
            ' index is ignored.
            SlaveDataGridView.FirstDisplayedScrollingRowIndex = Ichi
        Catch ex As Exception
            Err.Clear()

        End Try

    End Sub

    Private Sub SlaveDataGridView_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles SlaveDataGridView.CellContextMenuStripNeeded


        ' Header cells report -1, so the menu and selection change apply only to data cells.
        If e.RowIndex > -1 And e.ColumnIndex > -1 Then
            SlaveDataGridView.ClearSelection()
            ' Cell selection lets only the clicked cell be highlighted; the Closed handler
            ' switches back to full rows.
            SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.CellSelect
            SlaveDataGridView.CurrentCell = SlaveDataGridView(e.ColumnIndex, e.RowIndex)
            strVR = Convert.ToString(SlaveDataGridView(e.ColumnIndex, e.RowIndex).Value)
            intVR = e.RowIndex
            '右クリックされたセルのメニューをセット。
            e.ContextMenuStrip = SlaveContextMenuStrip1
            '右クリックされたセルを選択状態にする。

            SlaveDataGridView.Select()
            SlaveDataGridView(e.ColumnIndex, e.RowIndex).Selected = True
            ' Lets the new selection repaint before the menu opens.
            Application.DoEvents()
        End If


    End Sub

    Private Sub SlaveToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlaveToolStripMenuItem3.Click

        Try

            ' Puts the stored cell text on the clipboard; a clipboard failure is ignored.
            Clipboard.SetDataObject(strVR)

        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    Private Sub SlaveContextMenuStrip1_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles SlaveContextMenuStrip1.Closed
        SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' Reselects the whole row that was right-clicked, using the stored index.
        SlaveDataGridView.Rows(intVR).Selected = True

    End Sub

    ''' <summary>
    ''' Matches rows whose KenRetu cell contains every query word, case-sensitive when DaiSyou is
    ''' True and ordinal ignore-case otherwise. It renumbers column NoRetu so matches come first,
    ''' rebinds the grid and selects the matches. Returns the match count, or 0 when the query is
    ''' blank or nothing matches.
    ''' </summary>
    Public Function SerMoji(ByVal KenRetu As Integer, ByVal NoRetu As Integer, ByVal strSm As String, ByVal DaiSyou As Boolean) As Integer
        Dim S As Integer = 0

        Dim vWord() As String

        SlaveDataGridView.MultiSelect = True
        SlaveLabel2.Text = ""
        SlaveDataGridView.ClearSelection()
        SlaveButton1.Select()
        Application.DoEvents()

        NyuKin()

        Try
            ' Words are split on half-width and full-width spaces; a query of only spaces gives no
            ' words and just beeps.
            vWord = strSm.Split(New String() {" ", "　"}, StringSplitOptions.RemoveEmptyEntries)

            If vWord.Length = 0 Then
                Beep()
                NyuKai()
                Return S
            End If

            SlaveToolStripStatusLabel1.Text = "検索中・・・"
            Dim vIndex() As Integer
            vIndex = Nothing
            Dim vKs As Integer = 0   'マッチ数のカウント
            Dim i As Integer, vIndex2 As Integer, j As Integer
            Dim strTgt As String
            For i = 0 To SlaveDataGridView.Rows.Count - 1

                strTgt = Convert.ToString(SlaveDataGridView.Item(KenRetu, i).Value)

                ' goNext is set as soon as one word is missing, so a row matches only if all words
                ' occur.
                Dim goNext As Boolean = False
                If DaiSyou = True Then
                    For j = 0 To vWord.Length - 1

                        If strTgt.IndexOf(vWord(j)) = -1 Then
                            goNext = True
                            Exit For
                        End If

                    Next
                Else
                    For j = 0 To vWord.Length - 1

                        If strTgt.IndexOf(vWord(j), StringComparison.OrdinalIgnoreCase) = -1 Then
                            goNext = True
                            Exit For
                        End If

                    Next
                End If

                If goNext Then
                    Continue For
                End If
                ReDim Preserve vIndex(vKs)
                ' The grid row's bound item is resolved to its position in the DataTable, so later
                ' renumbering targets the table row itself.
                vIndex(vKs) = CType(SlaveDataGridView.DataSource, DataTable).Rows.IndexOf(SlaveDataGridView.Rows(i).DataBoundItem.Row)
                vKs = vKs + 1

            Next
            Dim Kss As Integer
            Kss = vKs
            If Kss = 0 Then
                SlaveToolStripStatusLabel1.Text = "検索文字列 「" & strSm & "」に 該当する行は、有りません。"
                NyuKai()
                Return S

            End If
            S = Kss

            SlaveToolStripStatusLabel1.Text = "検索後の処理中・・・"
            Application.DoEvents()

            Dim dtTable As DataTable
            Dim dtTable2 As DataTable
            Dim dv As DataView
            Dim drv As DataRowView
            ' DataSource must be a DataTable; the loop above kept the table row index of each
            ' matching grid row, so a sorted grid still marks the right rows.
            dtTable = SlaveDataGridView.DataSource
            ' Example: a five-row table with matches at table rows 1 and 3 (Kss 2) first gets No 3
            ' to 7, then row 1 becomes 1 and row 3 becomes 2; sorting gives order 1, 3, 0, 2, 4,
            ' keeping non-matches in table order.
            For i = 0 To dtTable.Rows.Count - 1
                dtTable.Rows(i).Item(NoRetu) = (i + 1) + Kss
            Next
            For i = 0 To Kss - 1
                vIndex2 = vIndex(i)
                dtTable.Rows(vIndex2).Item(NoRetu) = i + 1
            Next

            dv = dtTable.DefaultView
            ' The sort uses the column named No, so NoRetu has to be that column for the order to
            ' follow the new numbers.
            dv.Sort = "No"

            ' Clone copies only the schema; rows are imported in sorted order so the rebound grid
            ' shows that order.
            dtTable2 = dtTable.Clone

            For Each drv In dv
                dtTable2.ImportRow(drv.Row)
            Next
            dv.Dispose()
            dtTable.Clear()

            SlaveDataGridView.DataSource = dtTable2.Copy()
            dtTable2.Clear()

            ' Matches are now the first Kss grid rows, and MultiSelect lets all of their search
            ' cells stay selected.
            For j = 0 To Kss - 1
                SlaveDataGridView(KenRetu, j).Selected = True
            Next
            SlaveLabel2.Text = ""

            SlaveToolStripStatusLabel1.Text = "検索文字列 「" & strSm & "」に 該当した行が、" & Kss & " 件ありました。"
            Application.DoEvents()

            SlaveDataGridView.FirstDisplayedScrollingRowIndex = 0

        Catch ex As Exception
            ' The error text goes to the status bar; S may already hold the match count at this
            ' point.
            SlaveToolStripStatusLabel1.Text = "検索中にエラーが発生しました。" & ex.Message
            Err.Clear()

        End Try

        NyuKai()
        Return S

    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Visual Basic によって追加されたコードは、破棄パターンを正しく実装できるようにするために提供されています。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードは上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
