' Lets the user pick, order and rename output columns, then writes the rows of Form1.DataGridView1
' as an HTML, Excel, CSV, tab-separated or XML file chosen by SW. Load reads the column layout
' from a per-format tab-separated file in Form1.SagyuDir, or builds defaults when that read fails,
' and binds it to DataGridView1, where each row describes one output column. The move buttons swap
' grid rows, column 1 switches a column on or off and column 3 holds its header text. Starting an
' export saves the layout back to that file, then the chosen writer closes the form on success.
Imports System.IO

Public Class Form一覧表

    Public Opener As Form

    ''' <summary>
    ''' Format selector compared in Load, ButtonEND_Click and ButtonSTART_Click against "HTML",
    ''' "EXCEL", "CSV", "TAB" and "XML"; it must be set before the form loads, because any other
    ''' value makes Load return early with the form still disabled.
    ''' </summary>
    Public SW As String

    ''' <summary>
    ''' Row index in DataGridView1 that the move buttons and Enter toggling act on; CellClick, the
    ''' arrow keys and Leave keep it in step, and it starts at 0 because Integer fields default to
    ''' zero.
    ''' </summary>
    Private DataGridView1RC As Integer
    ''' <summary>
    ''' Row currently painted light cyan by MizuIrotuke, kept so the next call can paint it white
    ''' again; it starts at 0, so the first call repaints row 0 white before colouring its target.
    ''' </summary>
    Private DataGridView1iro As Integer

    ''' <summary>
    ''' Bound in Load to the path text box, the combo box and a per-format history file; FormClosing
    ''' saves and disposes it.
    ''' </summary>
    Private ComboBox2SYTU As New Class共通＿コンボボックス
    Private TxtBoxDragDropSYTU As New Class共通＿ドラッグドロップ＿ファイル

    ''' <summary>
    ''' Snapshot of the layout as it stood after loading, filled either by STyomikomi or by DtTbSet;
    ''' HenkouAri compares the grid against it to decide whether exiting should offer to save.
    ''' </summary>
    Private DtTblMOT As New DataTable

    ''' <summary>
    ''' Late-bound Excel objects created by EXCEL出力; FormClosing closes and quits whatever is still
    ''' held, and the normal end of EXCEL出力 sets all three to Nothing.
    ''' </summary>
    Private xlApp
    Private xlBook
    Private xlSheet

    ''' <summary>
    ''' Set to True by FormClosing; the Excel row loop checks it after each DoEvents, so closing the
    ''' form in the middle of an export makes that loop jump to its cleanup label.
    ''' </summary>
    Private TeishiSW As Boolean = False

#Region " Form..."
    '-------------------------------------------------------------------
    '  Form_FormClosing
    '  
    '-------------------------------------------------------------------
    Private Sub Form一覧表_FormClosing(ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        ComboBox2SYTU.ConboSave()
        ComboBox2SYTU.Dispose()
        TxtBoxDragDropSYTU.Dispose()

        ' Raised before the Excel objects are released below, so an Excel export still looping
        ' under DoEvents sees it and leaves its loop instead of using released objects.
        TeishiSW = True

        ' These are still set when an export is interrupted or its SaveAs failed, since only the
        ' normal path through the cleanup label in EXCEL出力 clears them; alerts are turned off so
        ' closing the book does not prompt.
        If Not xlSheet Is Nothing Then
            xlApp.DisplayAlerts = False
            xlSheet = Nothing
        End If
        If Not xlBook Is Nothing Then
            xlBook.Close()
            xlBook = Nothing
        End If
        ' After a completed export the fields are already Nothing, so Excel is not quit here and
        ' stays open and visible with the saved workbook.
        If Not xlApp Is Nothing Then
            xlApp.Quit()
            xlApp = Nothing
        End If
    End Sub

    '-------------------------------------------------------------------
    '  Form_Load
    '  
    '-------------------------------------------------------------------
    Private Sub Form一覧表_Load(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
         Handles MyBase.Load

        ' Disabled while the layout is read and bound so no input reaches the grid or buttons; it
        ' is re-enabled at the end only when SW matched one of the known formats.
        Me.Enabled = False

        Dim MyDirectry_DESKTOP As String
        '------------ 個別更新 設定  ----------------------------------------------
        Dim FilePath_SYTU_HTML As String
        Dim FilePath_SYTU_EXCEL As String
        Dim FilePath_SYTU_CSV As String
        Dim FilePath_SYTU_TAB As String
        Dim FilePath_SYTU_XML As String

        With Me
            ' The current designer size becomes the smallest size the user can resize to, and the
            ' form is placed 20 pixels right of and below Form1's top-left corner.
            .MinimumSize = Me.Size
            .StartPosition = FormStartPosition.Manual
            .Top = Form1.Top + 20
            .Left = Form1.Left + 20
        End With

        '最小サイズ設定
        Me.MinimumSize = Me.Size

        TxtBoxDragDropSYTU.Bind(TextBoxSYTU)

        ' Shown and painted before the layout file is read below, so the form is visible, though
        ' still disabled, while loading runs.
        Me.Show()
        Me.Refresh()

        '強制的KeyDown
        Me.KeyPreview = Not Me.KeyPreview
        ' The line shapes act as focus markers around the grid and the combo box; all start hidden
        ' and the Enter and Leave handlers show and hide them.
        Me.LineShape12.Visible = False
        Me.LineShape1.Visible = False
        Me.LineShape2.Visible = False
        Me.LineShape22.Visible = False

        ' The row buttons start disabled and are enabled only while focus is inside GroupBox1.
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        '----------------------------------------------------------------------------------------------
        '   個別更新 設定 
        '----------------------------------------------------------------------------------------------

        'Specialフォルダのパスを取得する デスクトップ
        MyDirectry_DESKTOP = System.Environment.GetFolderPath( _
                                    System.Environment.SpecialFolder.Desktop)
        ' Every format follows the same steps with its own combo history file, saved path setting,
        ' default desktop file name and layout file in Form1.SagyuDir.
        Select Case SW

            Case "HTML"
                FilePath_SYTU_HTML = Form1.SagyuDir & "ComboBoxSYTU_HTML.txt"
                ComboBox2SYTU.Bind(TextBoxSYTU, ComboBoxSYTU, FilePath_SYTU_HTML)
                ComboBox2SYTU.SwFlConbo = True
                ' The last path used for this format comes from application settings; an empty or
                ' blank value falls back to a file on the desktop with the matching extension.
                TextBoxSYTU.Text = My.Settings.DialogSansyouHTML
                If Trim(TextBoxSYTU.Text) = "" Then
                    TextBoxSYTU.Text = MyDirectry_DESKTOP & "\ファイル一覧表.html"
                End If
                ' STyomikomi returns True when reading fails, for example when no layout file
                ' exists yet, and only then are the defaults built into DtTblMOT and bound; on
                ' success STyomikomi has already bound the grid and filled DtTblMOT itself.
                If STyomikomi(Form1.SagyuDir & "HTML出力.txt") Then
                    DtTbSet(DtTblMOT)
                    ' The grid gets a copy, so later edits in the grid never change DtTblMOT,
                    ' which HenkouAri compares against.
                    DataGridView1.DataSource = DtTblMOT.Copy
                    DGVset()
                End If

            Case "EXCEL"
                FilePath_SYTU_EXCEL = Form1.SagyuDir & "ComboBoxSYTU_EXCEL.txt"
                ComboBox2SYTU.Bind(TextBoxSYTU, ComboBoxSYTU, FilePath_SYTU_EXCEL)
                ComboBox2SYTU.SwFlConbo = True
                TextBoxSYTU.Text = My.Settings.DialogSansyouEXCEL
                If Trim(TextBoxSYTU.Text) = "" Then
                    TextBoxSYTU.Text = MyDirectry_DESKTOP & "\ファイル一覧表.xls"
                End If
                If STyomikomi(Form1.SagyuDir & "EXCEL出力.txt") Then
                    DtTbSet(DtTblMOT)
                    DataGridView1.DataSource = DtTblMOT.Copy
                    DGVset()
                End If

            Case "CSV"
                FilePath_SYTU_CSV = Form1.SagyuDir & "ComboBoxSYTU_CSV.txt"
                ComboBox2SYTU.Bind(TextBoxSYTU, ComboBoxSYTU, FilePath_SYTU_CSV)
                ComboBox2SYTU.SwFlConbo = True
                TextBoxSYTU.Text = My.Settings.DialogSansyouCSV
                If Trim(TextBoxSYTU.Text) = "" Then
                    TextBoxSYTU.Text = MyDirectry_DESKTOP & "\ファイル一覧表.csv"
                End If
                If STyomikomi(Form1.SagyuDir & "CSV出力.txt") Then
                    DtTbSet(DtTblMOT)
                    DataGridView1.DataSource = DtTblMOT.Copy
                    DGVset()
                End If

            Case "TAB"
                FilePath_SYTU_TAB = Form1.SagyuDir & "ComboBoxSYTU_TAB.txt"
                ComboBox2SYTU.Bind(TextBoxSYTU, ComboBoxSYTU, FilePath_SYTU_TAB)
                ComboBox2SYTU.SwFlConbo = True
                TextBoxSYTU.Text = My.Settings.DialogSansyouTAB
                If Trim(TextBoxSYTU.Text) = "" Then
                    TextBoxSYTU.Text = MyDirectry_DESKTOP & "\ファイル一覧表.txt"
                End If
                If STyomikomi(Form1.SagyuDir & "TAB区切り出力.txt") Then
                    DtTbSet(DtTblMOT)
                    DataGridView1.DataSource = DtTblMOT.Copy
                    DGVset()
                End If

            Case "XML"
                FilePath_SYTU_XML = Form1.SagyuDir & "ComboBoxSYTU_XML.txt"
                ComboBox2SYTU.Bind(TextBoxSYTU, ComboBoxSYTU, FilePath_SYTU_XML)
                ComboBox2SYTU.SwFlConbo = True
                TextBoxSYTU.Text = My.Settings.DialogSansyouXML
                If Trim(TextBoxSYTU.Text) = "" Then
                    TextBoxSYTU.Text = MyDirectry_DESKTOP & "\ファイル一覧表.xml"
                End If
                If STyomikomi(Form1.SagyuDir & "XML出力.txt") Then
                    DtTbSet(DtTblMOT)
                    DataGridView1.DataSource = DtTblMOT.Copy
                    DGVset()
                End If

            ' Any other SW value returns here, leaving the form disabled and the status text
            ' unchanged.
            Case Else
                Exit Sub
        End Select

        ToolStripStatusLabel1.Text = ""
        Me.Enabled = True
        TextBoxSYTU.Select()
    End Sub
    '------------------------------------------------------------------------
    '   Form_Shown
    '------------------------------------------------------------------------
    Private Sub Form一覧表_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
    End Sub
#End Region
#Region "KeyDown..."
    '------------------------------------------------------
    '   KeyDown
    '------------------------------------------------------
    Private Sub Form一覧表_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles MyBase.KeyDown

        Dim st As Boolean
        Dim menuname As String

        Dim DGrow As Integer
        Dim DGcol As Integer

        '-----------------------------------------
        '   DGV カレント位置
        '-----------------------------------------
        If DataGridView1.Focused Then
            ' While the grid has focus, its current cell supplies DGrow and DGcol; with no current
            ' cell, as in an empty grid, the access throws and the key is ignored. When another
            ' control has focus both stay 0.
            Try
                DGrow = DataGridView1.CurrentCell.RowIndex
                DGcol = DataGridView1.CurrentCell.ColumnIndex
            Catch ex As Exception
                Err.Clear()
                Exit Sub
            End Try
        End If

        '-----------------------------------------
        ' 【 Enter 】 
        '-----------------------------------------
        If e.KeyCode = Keys.Enter Then
            ' Dispatch goes by the active control's Name, so renaming DataGridView1 or the buttons
            ' in the designer would stop these branches from matching.
            menuname = Me.ActiveControl.Name
            Select Case menuname
                '------------------------  DGV --------------------------
                Case "DataGridView1"
                    ' Enter is consumed so the grid does not move to the next row on its own.
                    e.Handled = True
                    ' On the check column, Enter flips the 表示 value of the remembered row
                    ' DataGridView1RC rather than DGrow; the two agree after CellClick, arrow
                    ' navigation or Leave have updated DataGridView1RC.
                    If DGcol = 1 Then
                        st = DataGridView1(1, DataGridView1RC).Value
                        If st = True Then
                            DataGridView1(1, DataGridView1RC).Value = False
                        Else
                            DataGridView1(1, DataGridView1RC).Value = True
                        End If
                        DataGridView1(DGcol + 1, DGrow).Selected = True
                        DataGridView1(DGcol, DGrow).Selected = True

                    Else
                        ' On the output-name column, except on the last row, Enter repaints the
                        ' row white and opens the cell for editing, the same as a mouse click on
                        ' column 3 in DataGridView1_MouseClick.
                        If DGrow + 1 < DataGridView1.Rows.Count Then
                            If DGcol = 3 Then
                                DataGridView1(1, DGrow).Style.BackColor = Color.White
                                DataGridView1(2, DGrow).Style.BackColor = Color.White
                                DataGridView1(3, DGrow).Style.BackColor = Color.White
                                DataGridView1(3, DGrow).Selected = True
                                DataGridView1.BeginEdit(False)

                            End If
                        End If
                    End If
            End Select
        End If
        '_____________________ 【 Right 】 ______
        If e.KeyCode = Keys.Right Then
            menuname = Me.ActiveControl.Name
            Select Case menuname
                '------------------------  DGV --------------------------
                Case "DataGridView1"
                    ' Right from the output-name column, the last visible one, remembers and
                    ' highlights the row and moves focus to Button1, so the move buttons act on
                    ' that row.
                    If DGcol = 3 Then
                        e.Handled = True
                        DataGridView1RC = DGrow
                        MizuIrotuke(DataGridView1RC)
                        Button1.Select()
                        Exit Sub
                    End If
            End Select
        End If
        '_____________________ 【 Up 】 ______
        If e.KeyCode = Keys.Up Then
            menuname = Me.ActiveControl.Name
            Select Case menuname
                '------------------------  DGV --------------------------
                Case "DataGridView1"
                    ' Up and Down are always consumed in the grid; at the first row Up does
                    ' nothing, otherwise the current cell and the remembered row move together and
                    ' the new row is highlighted.
                    e.Handled = True
                    If DGrow > 0 Then
                        DataGridView1RC = DGrow - 1
                        DataGridView1.CurrentCell = DataGridView1(DGcol, DataGridView1RC)
                        MizuIrotuke(DataGridView1RC)
                        Exit Sub
                    End If
            End Select
        End If
        '_____________________ 【 Down 】 ______
        If e.KeyCode = Keys.Down Then
            menuname = Me.ActiveControl.Name
            Select Case menuname
                '------------------------  DGV --------------------------
                Case "DataGridView1"
                    e.Handled = True
                    ' Down stops one short of Rows.Count: with 11 rows, Down on row index 10 does
                    ' nothing.
                    If DGrow + 1 < DataGridView1.Rows.Count Then
                        DataGridView1RC = DGrow + 1
                        DataGridView1.CurrentCell = DataGridView1(DGcol, DataGridView1RC)
                        MizuIrotuke(DataGridView1RC)
                        Exit Sub
                    End If
            End Select
        End If
        '_____________________ 【 ESC 】 ______
        If e.KeyCode = Keys.Escape Then
            menuname = Me.ActiveControl.Name
            ' Esc in the grid closes the form at once, without the change check that
            ' ButtonEND_Click makes; Esc on any of the listed buttons sends focus back to the grid
            ' instead.
            If DataGridView1.Focused Then
                e.Handled = True
                Me.Close()
                Exit Sub
            ElseIf menuname = "Button1" Or _
                   menuname = "Button2" Or _
                   menuname = "Button3" Or _
                   menuname = "ButtonSTART" Or _
                   menuname = "ButtonSYTU" Or _
                   menuname = "ButtonEND" Then
                e.Handled = True
                DataGridView1.Select()
                Exit Sub
            End If
        End If
    End Sub
#End Region
#Region " KeyPress "
    Private Sub TextBoxSYTU_KeyPress(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyPressEventArgs) _
               Handles TextBoxSYTU.KeyPress

        Dim key As Integer

        ' Esc arrives as character code 27, equal to the value of Keys.Escape, so the comparison
        ' detects it; Esc in the path box or the combo box returns focus to the grid.
        key = AscW(e.KeyChar)

        If key = Keys.Escape Then
            e.Handled = True
            DataGridView1.Select()
            Exit Sub
        End If
    End Sub
    Private Sub ComboBoxSYTU_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
       Handles ComboBoxSYTU.KeyPress

        Dim key As Integer
        key = AscW(e.KeyChar)
        If key = Keys.Escape Then
            e.Handled = True
            DataGridView1.Select()
            Exit Sub
        End If
    End Sub
#End Region
#Region "PreviewKeyDown..."
#Region "  '上' "
    '----------------  '上'  ------------------------------------------
    '   PreviewKeyDown
    '-------------------------------------------------------------------
    Private Sub Button1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Button1.PreviewKeyDown

        ' Marking the arrows as input keys stops them moving focus to the next control: Up moves
        ' the remembered row up once more, so repeated presses keep moving it, Left returns to the
        ' grid and Right is swallowed.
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

    ' '上'----------------------------------------------------------------
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        GyouUP()
    End Sub
    ''' <summary>
    ''' Swaps the remembered row with the row above and follows it. Example: with DataGridView1RC =
    ''' 3, rows 2 and 3 exchange all five values, the hidden No included, and the remembered row
    ''' becomes 2, so the next call moves the same layout entry up again.
    ''' </summary>
    Private Sub GyouUP()

        Dim i As Integer
        Dim Cells As Integer
        Dim toNew_row As DataRow
        Dim toOld_row As DataRow

        Dim df As DataTable
        Dim df2 As DataTable

        Dim RC As Integer = DataGridView1RC

        '------------- 1行目は、入替え 不可  -----------
        If RC <= 0 Then Exit Sub

        '------------ 列数 -----------
        df = DataGridView1.DataSource
        ' df2 only supplies scratch rows with the right columns; those rows are never added to any
        ' table.
        df2 = df.Clone
        Cells = df.Columns.Count - 1

        toOld_row = df2.NewRow()
        toNew_row = df2.NewRow()

        ' Both rows are read in full before either is written; writing straight across would copy
        ' back the value just overwritten and leave both rows equal.
        For i = 0 To Cells
            toNew_row(i) = df.Rows(RC - 1).Item(i)
            toOld_row(i) = df.Rows(RC).Item(i)
        Next
        For i = 0 To Cells
            df.Rows(RC - 1).Item(i) = toOld_row(i)
            df.Rows(RC).Item(i) = toNew_row(i)
        Next

        ' The grid is rebound to a copy and the previously bound table is emptied; the copy keeps
        ' the swapped data.
        DataGridView1.DataSource = df.Copy
        df.Clear()
        df2.Clear()

        ' The remembered row follows the moved entry and is re-highlighted; ClearSelection removes
        ' the dark-blue full-row selection so the cyan highlight shows.
        DataGridView1RC = RC - 1
        MizuIrotuke(DataGridView1RC)
        DataGridView1.ClearSelection()
    End Sub
#End Region
#Region " Button2 '下' PreviewKeyDown..."
    '----------------'下'------------------------------------------------
    '   PreviewKeyDown
    '------------------------------------------------------------------------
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
    '-------------------- Button2_Click---------------------------------
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GyouDown()
    End Sub
    '--------------------'下'移動 Button2_Click--------------------------
    Private Sub GyouDown()

        ' Mirror of GyouUP: swaps the remembered row with the row below and moves the remembered
        ' row down with it. With 11 rows the guard on Rows.Count stops at row index 10, the last
        ' one.
        Dim i As Integer
        Dim Cells As Integer
        Dim toNew_row As DataRow
        Dim toOld_row As DataRow

        Dim df As DataTable
        Dim df2 As DataTable

        Dim RC As Integer = DataGridView1RC

        '------------ 最終行は、入替え 不可 ---------------------------
        If DataGridView1.Rows.Count <= RC + 1 Then Exit Sub

        '------------ 列数 -----------
        df = DataGridView1.DataSource
        df2 = df.Clone
        Cells = df.Columns.Count - 1

        toOld_row = df2.NewRow()
        toNew_row = df2.NewRow()

        For i = 0 To Cells
            toNew_row(i) = df.Rows(RC + 1).Item(i)
            toOld_row(i) = df.Rows(RC).Item(i)
        Next

        For i = 0 To Cells
            df.Rows(RC + 1).Item(i) = toOld_row(i)
            df.Rows(RC).Item(i) = toNew_row(i)
        Next

        DataGridView1.DataSource = df.Copy
        df.Clear()
        df2.Clear()

        DataGridView1RC = RC + 1
        MizuIrotuke(DataGridView1RC)
        DataGridView1.ClearSelection()
    End Sub
#End Region
    '--------------------------  水色付け   --------------------------------------------------------------
    Private Sub MizuIrotuke(ByVal iy As Integer)
        ' Paints columns 1 to 3 of row iy light cyan after repainting the previously painted row
        ' white, so at most one row carries the highlight at a time.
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
    '----------------------------- DataGridView     CellClick  -----------------------------------------------------------

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' A click anywhere in the grid makes its row the remembered row that the move buttons and
        ' Enter toggling use.
        DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        MizuIrotuke(DataGridView1RC)
    End Sub
#Region "'初期化' PreviewKeyDown..."
    '----------------------- '初期化'  -----------------------------------------
    '   PreviewKeyDown
    '----------------------------------------------------------------------------
    Private Sub Button3_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Button3.PreviewKeyDown
        ' Button3 swallows all four arrows; only Left does anything, returning focus to the grid.
        Select Case e.KeyCode
            Case Keys.Up
                e.IsInputKey = True
            Case Keys.Down
                e.IsInputKey = True
            Case Keys.Left
                e.IsInputKey = True
                DataGridView1.Select()
            Case Keys.Right
                e.IsInputKey = True
        End Select
    End Sub
    '---------------------------- '初期化'------------------------------------------------
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim DT As DialogResult
        Dim Dt2 As DataTable

        ' No is the default button. Yes replaces the grid with the eleven default rows, dropping
        ' any order, checks and names the user set; DtTblMOT is left as loaded, so HenkouAri later
        ' reports a change whenever the loaded layout differed from the defaults.
        DT = MessageBox.Show("ヘッダー項目を初期状態に戻しますか？", _
                             "ヘッダー項目を初期化しますか？", _
                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If DT = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            Dt2 = New DataTable
            DtTbSet(Dt2)
            DataGridView1.DataSource = Dt2.Copy
            DGVset()
            Dt2.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Left is listed with no action, so it is not marked as an input key and keeps its normal
    ''' focus movement, while Up, Down and Right are swallowed.
    ''' </summary>
    Private Sub ButtonSYTU_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles ButtonSYTU.PreviewKeyDown

        Select Case e.KeyCode
            Case Keys.Up
                e.IsInputKey = True
            Case Keys.Down
                e.IsInputKey = True
            Case Keys.Left
            Case Keys.Right
                e.IsInputKey = True
        End Select
    End Sub
#End Region
#End Region
#Region "Enter Leave..."
    '----------------------------  Enter　 -----------------------------
    Private Sub DataGridView1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        ' Shows the grid's focus markers and selects the output-name cell of the remembered row; a
        ' remembered index outside the current rows throws, and the remembered row is reset to 0.
        LineShape1.Visible = True
        LineShape12.Visible = True
        Try
            If DataGridView1RC = -1 Then
                DataGridView1RC = 0
            End If
            DataGridView1(3, DataGridView1RC).Selected = True
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try

    End Sub
    '-------------------------------------- Leave　 ------------------------------------
    Private Sub DataGridView1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        ' On leaving, the current row becomes the remembered row and keeps its cyan highlight
        ' while focus is on the row buttons, since ClearSelection removes the dark-blue selection.
        LineShape1.Visible = False
        LineShape12.Visible = False
        Try
            DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
        DataGridView1.ClearSelection()
        MizuIrotuke(DataGridView1RC)
    End Sub
    '----------------- DataGridView1_Enter/Leave時、ボタン Enable, Disable　------------------
    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
        ' The row buttons are enabled only while focus is inside GroupBox1 and are disabled again
        ' when focus leaves it.
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
    End Sub

    Private Sub GroupBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Leave
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
    End Sub

    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSYTU.Enter
        ' Shows the combo box's focus markers and repaints straight away so the lines appear at
        ' once.
        LineShape2.Visible = True
        LineShape22.Visible = True
        Me.Refresh()
    End Sub

    Private Sub ComboBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSYTU.Leave
        LineShape2.Visible = False
        LineShape22.Visible = False
        Me.Refresh()
    End Sub
#End Region
#Region " 参照ボタン..."
    '------------------ 参照ボタン -------------------------------------------------
    Private Sub Button1SYTU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSYTU.Click
        ' The browse helper is given the path text box, and after it is disposed the combo
        ' helper's Tuika runs with the text box as it now stands.
        Dim ViewDailog As New Class参照ボタン＿結果ファイル書込
        ViewDailog.Click(TextBoxSYTU)
        ViewDailog.Dispose()

        ComboBox2SYTU.Tuika()
    End Sub
#End Region
#Region "  '終了' "
    '-------------------------------------------------------------------------------------
    '  【 終了 】 
    '-------------------------------------------------------------------------------------
    Private Sub ButtonEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEND.Click

        ' Exit offers to save only when HenkouAri finds a difference from the loaded layout; Yes,
        ' the default button, writes the grid back to the same per-format layout file that Load
        ' read, while No just closes.
        Dim dt As DialogResult

        '----------------- 変更箇所 有り ? ----------------------
        If HenkouAri() Then
            '----------------変更箇所 Messege YES/NO　----------------------
            dt = MessageBox.Show("変更箇所が有ります。保存しますか？", _
                                 "変更箇所を保存しますか？", _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If dt = System.Windows.Forms.DialogResult.No Then
            Else
                ''----------------- 変更箇所 保存 ----------------------------------------
                Select Case SW
                    Case "HTML"
                        SThozon(Form1.SagyuDir & "HTML出力.txt")

                    Case "EXCEL"
                        SThozon(Form1.SagyuDir & "EXCEL出力.txt")

                    Case "CSV"
                        SThozon(Form1.SagyuDir & "CSV出力.txt")

                    Case "TAB"
                        SThozon(Form1.SagyuDir & "TAB区切り出力.txt")

                    Case "XML"
                        SThozon(Form1.SagyuDir & "XML出力.txt")
                End Select
            End If
        End If
        ' Closing raises FormClosing, which saves the combo history and disposes the helpers.
        Me.Close()
        Exit Sub
    End Sub

    '----------------- 変更箇所 有り　確認　----------------------
    Private Function HenkouAri() As Boolean
        ' Compares the five columns of each grid row with the same row of DtTblMOT and returns
        ' True at the first difference. A move counts as a change because the hidden No travels
        ' with its row: swapping the rows holding No 2 and 3 puts 3 where DtTblMOT holds 2.
        Dim i, ii As Integer
        Dim ck As Boolean = False

        For i = 0 To DataGridView1.Rows.Count - 1
            For ii = 0 To 4
                If DtTblMOT.Rows(i).Item(ii) <> DataGridView1(ii, i).Value Then
                    ck = True
                    Exit For
                End If
            Next
            If ck Then Exit For
        Next
        Return ck
    End Function
#End Region
#Region " 【 出力開始 】 "
    '------------------------------------------------------------------------------------------
    '  【 出力実行　開始 】 
    '------------------------------------------------------------------------------------------
    Private Sub ButtonSTART_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSTART.Click

        Dim dt As DialogResult
        ' The combo helper's Tuika runs first, with whatever the path box holds.
        ComboBox2SYTU.Tuika()

        Dim FileNo As Integer

        ' An existing target needs confirmation, with No as the default. After Yes, opening the
        ' file for input is a probe: VB error 75, the path/file access error, is taken as the file
        ' being open elsewhere and stops the export, while any other error is cleared and the
        ' export goes ahead.
        If File.Exists(TextBoxSYTU.Text) Then
            dt = MessageBox.Show(TextBoxSYTU.Text & " は既に存在します。" & vbCr & vbCr & "上書きしますか？", _
                "出力処理 開始", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If dt = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Try
                    FileNo = FreeFile()
                    FileOpen(FileNo, TextBoxSYTU.Text, OpenMode.Input) 'ファイルを開く
                    FileClose(FileNo) 'ファイルを閉じる
                Catch ex As Exception
                    If Err.Number = 75 Then
                        MessageBox.Show(TextBoxSYTU.Text & " が、開かれた状態なので閉じて下さい。" & vbCr & vbCr & _
                         " 又は、ファイル名を変えて下さい。", _
                          "Excel ファイルが開いています。", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Err.Clear()
                        Exit Sub
                    Else
                        Err.Clear()
                    End If
                End Try
            End If
        End If
        ' Each branch saves the current layout to its per-format file before writing, so the next
        ' Load restores it even if the export fails; the writers close the form on success and
        ' leave it open on failure.
        Me.Refresh()
        Select Case SW
            Case "HTML"
                SThozon(Form1.SagyuDir & "HTML出力.txt")
                HTML出力()

            Case "EXCEL"
                SThozon(Form1.SagyuDir & "EXCEL出力.txt")
                EXCEL出力()

            Case "CSV"
                SThozon(Form1.SagyuDir & "CSV出力.txt")
                CSV出力()

            Case "TAB"
                SThozon(Form1.SagyuDir & "TAB区切り出力.txt")
                TAB出力()

            Case "XML"
                SThozon(Form1.SagyuDir & "XML出力.txt")
                XML出力()

        End Select

        Exit Sub
    End Sub
#End Region
#Region " Html出力 "
    '------------------------------------------------------------------------------------------
    '  【 Html出力 】 
    '------------------------------------------------------------------------------------------
    Private Sub HTML出力()
        Dim write As System.IO.StreamWriter = Nothing
        Dim i, ii As Integer
        Dim st As Boolean
        Dim im As Integer
        Dim sb As System.Text.StringBuilder
        Dim FilePath As String

        Dim DQQ As String
        ' Chr(34) is the double-quote character, used to quote the attribute values in the markup
        ' built below.
        DQQ = Chr(34)

        Dim ZU As String
        sb = New System.Text.StringBuilder

        ' The page head, styles and title line are built as one string, with the title taken from
        ' Form1.LabelMOTO.Text; all parts are gathered in sb and written in a single call at the
        ' end.
        ZU = "<!DOCTYPE HTML PUBLIC " & DQQ & "-//W3C//DTD HTML 4.0//EN" & DQQ & vbCrLf
        ZU = ZU & DQQ & "http://www.w3.org/TR/html4/frameset.dtd" & DQQ & ">" & vbCrLf
        ZU = ZU & "<html lang=" & DQQ & "ja" & DQQ & ">" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "<head>" & vbCrLf
        ZU = ZU & "<meta http-equiv=" & DQQ & "Content-Type" & DQQ & " content=" & DQQ & "text/html; charset=Shift_JIS" & DQQ & ">" & vbCrLf
        ZU = ZU & "<meta http-equiv=" & DQQ & "Content-Script-Type" & DQQ & " content=" & DQQ & "text/javascript" & DQQ & ">" & vbCrLf
        ZU = ZU & "<meta http-equiv=" & DQQ & "Content-Style-Type" & DQQ & " content=" & DQQ & "text/css" & DQQ & ">" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & vbCrLf

        ZU = ZU & "<style type=" & DQQ & "text/css" & DQQ & ">" & vbCrLf
        ZU = ZU & "<!--" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TBL1{" & vbCrLf
        ZU = ZU & " border-collapse: collapse;" & vbCrLf
        ZU = ZU & " border-color: #e0e0e0;" & vbCrLf
        ZU = ZU & " white-space: nowrap;" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TR1{" & vbCrLf
        ZU = ZU & " border:2px solid #666666;/* 枠の色 */" & vbCrLf
        ZU = ZU & " background-color:#BDB76B;/* 項目名の色 */" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TR2{" & vbCrLf
        ZU = ZU & " border:2px solid #666666;" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TR3{" & vbCrLf
        ZU = ZU & " border:2px solid #666666;" & vbCrLf
        ZU = ZU & " text-align:right;/* 数値 */" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TD1{" & vbCrLf
        ZU = ZU & " border:2px solid #666666;/* 枠の色 */" & vbCrLf
        ZU = ZU & " background-color:#BDB76B;/* 項目名の色 */" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TD2{" & vbCrLf
        ZU = ZU & " border:2px solid #666666;" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & ".TD3{" & vbCrLf
        ZU = ZU & " border:2px solid #666666;" & vbCrLf
        ZU = ZU & " text-align:right;/* 数値 */" & vbCrLf
        ZU = ZU & "}" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "-->" & vbCrLf
        ZU = ZU & "</style>" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "<title>ファイル一覧表</title>" & vbCrLf
        ZU = ZU & "</head>" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "<body>" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "<div class=" & DQQ & "DIV1" & DQQ & ">" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "<BR>" & vbCrLf

        ZU = ZU & "<SPAN STYLE=" & DQQ & "FONT-SIZE:16pt" & DQQ & ">" & vbCrLf
        ZU = ZU & "<font color=#666666 >" & Form1.LabelMOTO.Text & " ファイル一覧表</font>" & vbCrLf
        ZU = ZU & "</SPAN>" & vbCrLf
        ZU = ZU & "<BR>" & vbCrLf
        ZU = ZU & vbCrLf
        sb.Append(ZU)

        '-------------------------------------------------------------------
        '  【 一覧表　項目 】 
        '-------------------------------------------------------------------
        ZU = "<table border=" & DQQ & "1" & DQQ & " class=" & DQQ & "TBL1" & DQQ & ">" & vbCrLf
        sb.Append(ZU)

        ZU = "<tr class=" & DQQ & "TR1" & DQQ & ">"

        ' Header cells follow the grid's row order, one per checked row, using the text in column
        ' 3; item numbers 0 and 4 get class TR3, which right-aligns, and every other item gets
        ' TR2.
        For i = 0 To DataGridView1.Rows.Count - 1
            '選択中の項目 ? 
            st = DataGridView1(1, i).Value
            If st = True Then
                ii = DataGridView1(4, i).Value
                Select Case ii
                    Case 0   '　項目No
                        ZU = ZU & "<td class=" & DQQ & "TR3" & DQQ & ">" & System.Net.WebUtility.HtmlEncode(DataGridView1(3, i).Value.ToString) & "</td>"

                    Case 4   ' 数字タイプ項目
                        ZU = ZU & "<td class=" & DQQ & "TR3" & DQQ & ">" & System.Net.WebUtility.HtmlEncode(DataGridView1(3, i).Value.ToString) & "</td>"

                    Case Else
                        ZU = ZU & "<td class=" & DQQ & "TR2" & DQQ & ">" & System.Net.WebUtility.HtmlEncode(DataGridView1(3, i).Value.ToString) & "</td>"

                End Select
            End If
        Next
        ZU = ZU & "</tr>" & vbCrLf
        sb.Append(ZU)

        '-------------------------------------------------------------------
        '  【 一覧表　データ 】 
        '-------------------------------------------------------------------
        For im = 0 To Form1.DataGridView1.Rows.Count - 1
            ' One table row per row of Form1.DataGridView1. For each checked layout row, column 4
            ' gives the column of Form1's grid to read, except item number 0, which writes the
            ' 1-based row number through Str; Str(1) gives " 1", with a leading space for the
            ' sign.
            ZU = "<tr class=" & DQQ & "TR2" & DQQ & ">"
            For i = 0 To DataGridView1.Rows.Count - 1
                '選択中の項目 ? 
                st = DataGridView1(1, i).Value
                If st = True Then
                    ii = DataGridView1(4, i).Value
                    Select Case ii
                        Case 0   '　項目No
                            ZU = ZU & "<td class=" & DQQ & "TD3" & DQQ & ">" & Str(im + 1) & "</td>"
                        Case 4   ' 数字タイプ項目
                            ZU = ZU & "<td class=" & DQQ & "TD3" & DQQ & ">" & System.Net.WebUtility.HtmlEncode(Form1.DataGridView1(ii, im).Value.ToString) & "</td>"
                        Case Else
                            ZU = ZU & "<td class=" & DQQ & "TD2" & DQQ & ">" & System.Net.WebUtility.HtmlEncode(Form1.DataGridView1(ii, im).Value.ToString) & "</td>"
                    End Select
                End If
            Next
            ZU = ZU & "</tr>" & vbCrLf
            sb.Append(ZU)
        Next

        ZU = "</table>" & vbCrLf

        ZU = ZU & "</div>" & vbCrLf
        ZU = ZU & vbCrLf
        ZU = ZU & "</body>" & vbCrLf
        ZU = ZU & "</html>" & vbCrLf

        sb.Append(ZU)

        '-------------------------------------------------------------------
        '  【 HTML ファイル出力 】 
        '-------------------------------------------------------------------
        FilePath = TextBoxSYTU.Text

        ' The file is overwritten using the encoding named by Form1.EncDefo; on failure the error
        ' is shown, the writer is closed if it was created, and the form stays open.
        Try
            write = New System.IO.StreamWriter _
                 (FilePath, False, System.Text.Encoding.GetEncoding(Form1.EncDefo))
            ' WriteLine adds a line break after the whole document.
            write.WriteLine(sb)

        Catch ex As Exception
            MessageBox.Show(" 保存時にエラーが発生しました。" & vbCr & _
                            "エラー番号 = " & Err.Number & vbCr & _
                            "エラーメッセージ = " & Err.Description, _
                          "[一覧表] HTMLファイル出力 エラー発生", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            If Not write Is Nothing Then write.Close()
            Exit Sub
        End Try

        write.Close()
        sb.Length = 0

        ' Only a successful write records the path as this format's default for the next run.
        My.Settings.DialogSansyouHTML = FilePath

        ' Pending messages are processed before the completion sound, then the form closes.
        Application.DoEvents()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)

        Me.Close()
        Exit Sub
    End Sub
#End Region
#Region " ■ Excel出力 "
    Private Sub EXCEL出力()
        Dim row As Integer
        Dim i As Integer
        Dim r As Integer
        Dim st As Boolean
        Dim im As Integer
        Dim w As Integer
        Dim strVal As String

        ToolStripStatusLabel1.Visible = True
        Me.Refresh()
        '----------- EXCEL インスタンス -----------------------
        Try
            ' Any failure to create the Excel automation object is reported as Excel not being
            ' installed and the method returns; the layout was already saved by ButtonSTART_Click.
            xlApp = CreateObject("Excel.Application") '起動
        Catch ex As Exception
            MessageBox.Show("Excelがインストールされていません。", "EXCEL出力が出来ません。")
            Err.Clear()
            Exit Sub
        End Try
        ToolStripStatusLabel1.Text = "Excel 出力中…　"
        Application.DoEvents()

        xlBook = xlApp.Workbooks.Add '新しいﾜｰｸﾌﾞｯｸを追加

        xlSheet = xlBook.Worksheets(1) 'ｼｰﾄ(Worksheets("Sheet1")でもよい

        xlApp.UserControl = True

        xlApp.Application.ScreenUpdating = False 'EXCELの更新を停止する(速度UP)

        xlSheet.Activate()

        '-------------- 変数設定 -----------------------------------
        Dim bg As Integer '文字セル数　--> DataGridView の行数で可変する事
        Dim Retu As Integer

        ' bg is the last layout row index and row the last source row index, both zero-based. With
        ' 3 files row = 2, so data fills sheet rows 2 to 4, which is row + 2, the bottom of each
        ' range set below.
        bg = DataGridView1.Rows.Count - 1
        row = Form1.DataGridView1.Rows.Count - 1
        '-------------------------------ヘッダー処理---------------------------------------
        With xlSheet

            ' Retu counts the sheet columns used so far; each checked layout row takes the next
            ' column, so the sheet column order matches the grid's row order.
            Retu = 0

            For r = 0 To bg

                st = DataGridView1(1, r).Value
                If st = True Then

                    im = DataGridView1(4, r).Value

                    ' Each item number sets a column width and, for most, the alignment of rows 1
                    ' to row + 2 of its column; an item number not listed keeps w from the
                    ' previous checked column, or 0 for the first.
                    Select Case im
                        Case 0   '　項目No -----------------------------------------------------------
                            w = 5
                        Case 1   '　項目Name -----------------------------------------------------------
                            w = 50
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With

                        Case 2   '　項目Name -----------------------------------------------------------
                            w = 50
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With

                        Case 4   '　サイズ -----------------------------------------------------------
                            w = 15
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4152  ' '右寄せ
                            End With

                        Case 5   ' CreationTime -----------------------------------------------------------
                            w = 18
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With

                        Case 6   ' CRC32 - -----------------------------------------------------------
                            w = 8
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With

                        Case 7   ' MD5 - -----------------------------------------------------------
                            w = 33
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With


                        Case 8   'SHA-1 -----------------------------------------------------------
                            w = 40
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With

                        Case 9   '　VolumeSerialNumber' -----------------------------------------------------------
                            w = 20
                            With .Range(.Cells(1, Retu + 1), .Cells(row + 2, Retu + 1))
                                .HorizontalAlignment = -4131   '左寄せ
                            End With

                        Case 10   '　フォルダ - -----------------------------------------------------------
                            w = 80

                        Case 11   '　識別名 -----------------------------------------------------------
                            w = 50

                    End Select
                    ' Header text comes from the output-name column 3.
                    .Columns(Retu + 1).ColumnWidth = w
                    .cells(1, Retu + 1).value = DataGridView1(3, r).Value.ToString

                    Retu = Retu + 1

                End If
            Next

            'ヘッダー背景色設定 
            With .Range(.Cells(1, 1), .Cells(1, Retu))
                ' Retu now equals the number of checked columns, so the grey fill covers exactly
                ' the header cells.
                .Interior.Color = RGB(220, 220, 220)
            End With
        End With

        With xlSheet
            'ヘッダー罫線（格子） 
            With .Range(.Cells(1, 1), .Cells(1, Retu))
                With .Borders
                    ' Grid lines go on the header and on the data block of rows 2 to row + 2; the
                    ' header weight is heavier than the data weight.
                    .LineStyle = 1
                    .Weight = 2
                    .LineStyle = True
                End With
            End With

            'データ罫線（格子） 
            With .Range(.Cells(2, 1), .Cells(row + 2, Retu))
                With .Borders
                    .LineStyle = 1
                    .Weight = 1
                    .LineStyle = True
                End With
            End With
        End With

        With xlSheet
            ' Excel allows at most 31 characters in a sheet name, so Form1.LabelMOTO.Text is cut
            ' to that length; the &A code then prints it as the page header, and &P and &N print
            ' the page number and page count.
            .Name = Strings.Left(Form1.LabelMOTO.Text, 31)   '31文字まで

            With .PageSetup
                .Orientation = 2   '横
                .CenterHeader = "&A"                      'シート名　CenterHeaderは例です。
                .CenterFooter = "&P / &N ページ"          'center footer
                ' The header row and columns A to B repeat on every printed page.
                .PrintTitleRows = "$1:$1"                 '行の固定
                .PrintTitleColumns = "$A:$B"              '列の固定
                .Zoom = 50                                '印刷倍率
            End With
        End With

        ' Writes one sheet row per source row, from sheet row 2 under the header; the layout is
        ' scanned again for each row so that sheet column Retu + 1 lines up with its header.
        For i = 0 To row
            With xlSheet
                Retu = 0
                For r = 0 To bg
                    st = DataGridView1(1, r).Value
                    If st = True Then
                        im = DataGridView1(4, r).Value
                        Select Case im
                            ' Item 0 writes the row number and item 4 keeps the cell's default
                            ' format; every other item is set to text format "@" before the value
                            ' is written, so Excel stores those characters as given.
                            Case 0
                                strVal = Str(i + 1)
                            Case 4
                                strVal = (Form1.DataGridView1(im, i).Value.ToString)
                            Case Else
                                strVal = (Form1.DataGridView1(im, i).Value.ToString)
                                .cells(i + 2, Retu + 1).NumberFormatLocal = "@"
                        End Select

                        .cells(i + 2, Retu + 1).value = strVal
                        Retu = Retu + 1
                    End If
                Next
            End With
            ' The status text updates whenever i Mod 8 is non-zero, which is every row except i =
            ' 0, 8, 16 and so on; DoEvents then lets the form repaint and handle a close, which
            ' sets TeishiSW.
            If i Mod 8 Then
                Me.ToolStripStatusLabel1.Text = "Excel 出力中…　件数 " & row + 1 & " / " & i + 1
                Application.DoEvents()
            End If
            ' A close during the loop skips saving and goes straight to cleanup; by then
            ' FormClosing has already closed the book and quit Excel.
            If TeishiSW Then
                GoTo Syuryo
            End If
        Next

        Me.ToolStripStatusLabel1.Text = "Excel 出力中…　件数 " & row + 1 & " / " & row + 1
        Application.DoEvents()

        ' Selecting C2 before freezing fixes row 1 and columns A and B on screen, matching the
        ' print titles set above.
        xlSheet.Range("C2").Select() '先頭になる列を選択
        xlApp.ActiveWindow.FreezePanes = True '先頭行を固定

        ' With the data in place, the columns for items 1, 2, 10 and 11 are auto-fitted to their
        ' content, replacing the fixed widths set earlier; the other items keep their fixed
        ' widths.
        With xlSheet
            Retu = 0
            For r = 0 To bg
                st = DataGridView1(1, r).Value
                If st = True Then
                    im = DataGridView1(4, r).Value

                    Select Case im
                        Case 0
                            '項目No
                        Case 1
                            '項目Name
                            .Columns(Retu + 1).EntireColumn.AutoFit() '自動サイズの場合
                        Case 2
                            '項目Name
                            .Columns(Retu + 1).EntireColumn.AutoFit() '自動サイズの場合
                        Case 4
                            '項目 数字
                        Case 5
                            ' CreationTime
                        Case 6
                            ' CRC32
                        Case 7
                            ' MD5
                        Case 8
                            ' SHA-1
                        Case 9
                            '　VolumeSerialNumber
                        Case 10
                            '　フォルダ
                            .Columns(Retu + 1).EntireColumn.AutoFit() '自動サイズの場合
                        Case 11
                            '　識別
                            .Columns(Retu + 1).EntireColumn.AutoFit() '自動サイズの場合
                    End Select
                    Retu = Retu + 1
                End If
            Next
        End With

        Application.DoEvents()
        xlApp.Application.ScreenUpdating = True

        ' Excel is made visible before saving, so the user sees the workbook whether or not SaveAs
        ' succeeds.
        xlApp.Visible = True              '終ったらセルを表示する。
        Try
            strVal = TextBoxSYTU.Text
            ' Alerts are off during SaveAs so Excel does not ask again about overwriting a file
            ' the user already confirmed in ButtonSTART_Click.
            xlApp.DisplayAlerts = False
            xlSheet.SaveAs(strVal) 'ファイルを保存
            xlApp.DisplayAlerts = True
        Catch ex As Exception
            MessageBox.Show(" 保存時にエラーが発生しました。" & vbCr & _
                            "エラー番号 = " & Err.Number & vbCr & _
                            "エラーメッセージ = " & Err.Description, _
                           "[一覧表] Excel ファイル出力 エラー発生", _
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A save failure returns before the cleanup label, leaving the Excel fields set, so
            ' FormClosing later closes the book and quits Excel when the form is closed.
            Err.Clear()
            Exit Sub
        End Try
        My.Settings.DialogSansyouEXCEL = TextBoxSYTU.Text
        Application.DoEvents()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)

' Reached after a successful save or a stop request; only the references are dropped here, so
' after a save Excel keeps running with the workbook open.
Syuryo:
        '----------------------------------------------
        '  後処理終了
        '----------------------------------------------
        xlSheet = Nothing
        xlBook = Nothing
        xlApp = Nothing

        Me.Close()

    End Sub
#End Region
#Region " 【 CSV出力 】 "
    '------------------------------------------------------------------------------------------
    '  【 CSV出力 】 
    '------------------------------------------------------------------------------------------
    Private Sub CSV出力()
        Dim write As System.IO.StreamWriter = Nothing
        Dim i, ii As Integer
        Dim st As Boolean
        Dim im As Integer
        Dim sb As System.Text.StringBuilder
        Dim FilePath As String

        Dim DQQ As String
        DQQ = Chr(34)

        Dim ZU As String

        sb = New System.Text.StringBuilder
        ZU = ""

        '-------------------------------------------------------------------
        '  【 CSV ヘッダー項目 】 ダブルクォーテーションで括る
        '-------------------------------------------------------------------
        For i = 0 To DataGridView1.Rows.Count - 1
            '選択中の項目 ? 
            st = DataGridView1(1, i).Value
            ' Each checked layout row contributes its output name in double quotes followed by a
            ' comma, in grid order.
            If st = True Then
                ZU = ZU & DQQ & DataGridView1(3, i).Value.ToString & DQQ & ","
            End If
        Next
        ' Cutting one character drops the trailing comma: "No","Name", with 14 characters becomes
        ' 13. With nothing checked ZU is empty, ii is -1, and Math.Max keeps the length at 0 so
        ' Strings.Left does not throw.
        ii = Len(ZU) - 1
        ZU = Strings.Left(ZU, Math.Max(ii, 0))
        sb.Append(ZU & vbCrLf)

        '-------------------------------------------------------------------
        '  【 CSV データ項目 】 ダブルクォーテーションで括る
        '-------------------------------------------------------------------
        For im = 0 To Form1.DataGridView1.Rows.Count - 1
            ZU = ""
            For i = 0 To DataGridView1.Rows.Count - 1
                '選択中の項目 ? 
                st = DataGridView1(1, i).Value
                If st = True Then
                    ' Item number 0 becomes the 1-based row number; any other number is the column
                    ' index read from Form1.DataGridView1 for row im.
                    ii = DataGridView1(4, i).Value
                    If ii = 0 Then   '　項目No
                        ZU = ZU & DQQ & Str(im + 1) & DQQ & ","
                    Else
                        ZU = ZU & DQQ & Form1.DataGridView1(ii, im).Value.ToString & DQQ & ","
                    End If
                End If
            Next
            ii = Len(ZU) - 1
            ZU = Strings.Left(ZU, Math.Max(ii, 0))
            sb.Append(ZU & vbCrLf)
        Next

        ' The last record's CRLF is removed because WriteLine adds one of its own; the length test
        ' keeps Remove within range.
        If sb.Length > 2 Then
            sb.Remove(sb.Length - 2, 2)
        End If

        FilePath = TextBoxSYTU.Text
        ' Written with the encoding named by Form1.EncDefo; a failure shows the error and leaves
        ' the form open without updating the saved path.
        Try
            write = New System.IO.StreamWriter _
               (FilePath, False, System.Text.Encoding.GetEncoding(Form1.EncDefo))
            write.WriteLine(sb)

        Catch ex As Exception
            MessageBox.Show(" 保存時にエラーが発生しました。" & vbCr & _
                            "エラー番号 = " & Err.Number & vbCr & _
                            "エラーメッセージ = " & Err.Description, _
                          "[一覧表] CSV ファイル出力 エラー発生", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            If Not write Is Nothing Then write.Close()
            Exit Sub
        End Try
        write.Close()
        sb.Length = 0

        My.Settings.DialogSansyouCSV = TextBoxSYTU.Text

        Application.DoEvents()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)

        Me.Close()
        Exit Sub
    End Sub
#End Region
#Region " ■ TAB出力 "
    '------------------------------------------------------------------------------------------
    '  【 TAB出力 】 
    '------------------------------------------------------------------------------------------
    Private Sub TAB出力()
        Dim write As System.IO.StreamWriter = Nothing
        Dim i, ii As Integer
        Dim st As Boolean
        Dim im As Integer
        Dim sb As New System.Text.StringBuilder
        Dim FilePath As String

        Dim ZU As String
        ZU = ""

        '-------------------------------------------------------------------
        '  【 TAB ヘッダー項目 】 
        '-------------------------------------------------------------------
        For i = 0 To DataGridView1.Rows.Count - 1
            '選択中の項目 ? 
            st = DataGridView1(1, i).Value
            If st = True Then
                ' Same structure as CSV出力, but fields are separated by tabs and not quoted; the
                ' trimming below drops the trailing tab, which is one character.
                ZU = ZU & DataGridView1(3, i).Value.ToString & vbTab
            End If
        Next
        ii = Len(ZU) - 1
        ZU = Strings.Left(ZU, Math.Max(ii, 0))
        sb.Append(ZU & vbCrLf)

        '-------------------------------------------------------------------
        '  【 TAB データ項目 】
        '-------------------------------------------------------------------
        For im = 0 To Form1.DataGridView1.Rows.Count - 1
            ZU = ""
            For i = 0 To DataGridView1.Rows.Count - 1
                '選択中の項目 ? 
                st = DataGridView1(1, i).Value
                If st = True Then
                    ii = DataGridView1(4, i).Value
                    If ii = 0 Then   '　項目No
                        ZU = ZU & Str(im + 1) & vbTab
                    Else
                        ZU = ZU & Form1.DataGridView1(ii, im).Value.ToString & vbTab
                    End If
                End If
            Next
            ii = Len(ZU) - 1
            ZU = Strings.Left(ZU, Math.Max(ii, 0))
            sb.Append(ZU & vbCrLf)
        Next

        If sb.Length > 2 Then
            sb.Remove(sb.Length - 2, 2)
        End If
        FilePath = TextBoxSYTU.Text
        Try
            write = New System.IO.StreamWriter _
               (FilePath, False, System.Text.Encoding.GetEncoding(Form1.EncDefo))
            write.WriteLine(sb)

        Catch ex As Exception
            MessageBox.Show(" 保存時にエラーが発生しました。" & vbCr & _
                            "エラー番号 = " & Err.Number & vbCr & _
                            "エラーメッセージ = " & Err.Description, _
                          "[一覧表] CSV ファイル出力 エラー発生", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            If Not write Is Nothing Then write.Close()
            Exit Sub
        End Try
        write.Close()
        sb.Length = 0
        My.Settings.DialogSansyouTAB = TextBoxSYTU.Text

        '------------------------------
        '   音
        '------------------------------
        Application.DoEvents()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)

        Me.Close()
        Exit Sub
    End Sub
#End Region
#Region " 【 XML出力 】 "
    '------------------------------------------------------------------------------------------
    '  【 XML出力 】 
    '------------------------------------------------------------------------------------------
    Private Sub XML出力()
        ' Builds an in-memory table whose columns are named by the output names of the checked
        ' layout rows, in grid order, then adds one row per source row and writes the table as
        ' XML.
        Dim df As New DataTable
        Dim dr As DataRow
        Dim Retu As Integer
        Dim r As Integer
        Dim row As Integer

        Dim st As Boolean
        Dim im As Integer

        '-------------------------------------------------------------------
        '  【 XML ヘッダー項目 】
        '-------------------------------------------------------------------

        For r = 0 To DataGridView1.Rows.Count - 1

            With df
                st = DataGridView1(1, r).Value
                If st = True Then
                    im = DataGridView1(4, r).Value
                    Select Case im
                        Case 0
                            ' The row-number column is typed Int32 and the others String; two
                            ' checked rows with the same output name make Columns.Add throw here,
                            ' before the Try below.
                            .Columns.Add(DataGridView1(3, r).Value.ToString, System.Type.GetType("System.Int32"))
                        Case Else
                            .Columns.Add(DataGridView1(3, r).Value.ToString, System.Type.GetType("System.String"))
                    End Select
                End If
            End With
        Next

        '-------------------------------------------------------------------
        '  【 XML データ項目 】
        '-------------------------------------------------------------------
        For row = 0 To Form1.DataGridView1.Rows.Count - 1

            dr = df.NewRow '第一行追加

            ' Retu tracks the target column, so each value lands in the column created for the
            ' same layout row.
            Retu = 0
            For r = 0 To DataGridView1.Rows.Count - 1
                st = DataGridView1(1, r).Value
                If st = True Then
                    im = DataGridView1(4, r).Value
                    Select Case im
                        Case 0
                            dr(Retu) = Str(row + 1)
                            Retu = Retu + 1
                        Case Else
                            dr(Retu) = Form1.DataGridView1(im, row).Value.ToString
                            Retu = Retu + 1
                    End Select
                End If
            Next

            df.Rows.Add(dr)
        Next


        '-------------------------------------------------------------------
        '  【 xml ファイル 出力 】 
        '-------------------------------------------------------------------
        Try
            ' TableName becomes the element name of each row in the written XML; WriteXml
            ' overwrites any file at the path in TextBoxSYTU.
            df.TableName = "一覧表"
            df.WriteXml(TextBoxSYTU.Text)

        Catch ex As Exception
            MessageBox.Show(" 保存時にエラーが発生しました。" & vbCr & _
                            "エラー番号 = " & Err.Number & vbCr & _
                            "エラーメッセージ = " & Err.Description, _
                           "[一覧表] XML ファイル出力 エラー発生", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            Exit Sub
        End Try

        My.Settings.DialogSansyouXML = TextBoxSYTU.Text

        Application.DoEvents()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)

        Me.Close()
        Exit Sub
    End Sub

#End Region
#Region " ■ テキスト[S]読込み・・・      "
    ''' <summary>
    ''' Reads the tab-separated layout file written by SThozon and binds it to the grid. Returns
    ''' False on success and True when anything fails, such as a missing file, a short record or a
    ''' value CInt or CBool cannot convert; on failure the grid and DtTblMOT are left unchanged.
    ''' </summary>
    Private Function STyomikomi(ByVal csvFileName As String) As Boolean

        Dim i As Integer
        Dim rc As Boolean = False
        Dim stArray As ArrayList
        Dim dr As DataRow

        Try
            '------------------ テキスト[S]読込み -------------------
            stArray = New ArrayList()
            ' Code page 932 is Shift_JIS, the encoding SThozon writes with; each line is split on
            ' tabs, quoted fields are allowed and surrounding spaces are trimmed.
            Using parser As New FileIO.TextFieldParser( _
               csvFileName, _
               System.Text.Encoding.GetEncoding(932))

            parser.TextFieldType = FileIO.FieldType.Delimited
            parser.Delimiters = New String() {vbTab}   ' Tab 区切り
            parser.HasFieldsEnclosedInQuotes = True
            parser.TrimWhiteSpace = True

            While Not parser.EndOfData
                Dim fields As String() = parser.ReadFields()
                stArray.Add(fields)
            End While
            parser.Close()
            End Using

            '-------------- データテーブル ＆ データグリッドビュー設定 -------------------------------

            Dim df As DataTable
            df = New DataTable
            With df
                .Columns.Add("No", System.Type.GetType("System.Int32"))
                .Columns.Add("表示", System.Type.GetType("System.Boolean"))
                .Columns.Add("項目名", System.Type.GetType("System.String"))
                .Columns.Add("出力の項目名", System.Type.GetType("System.String"))
                .Columns.Add("項目No", System.Type.GetType("System.Int32"))

            End With

            ' Record 0 is the caption line that SThozon writes, so reading starts at 1; a file
            ' holding only that line yields an empty layout.
            For i = 1 To stArray.Count - 1 'ゼロはデータ無し
                dr = df.NewRow '第一行追加
                With df
                    ' Fields 0 to 4 map to No, 表示, 項目名, 出力の項目名 and 項目No; 表示 was saved as True or
                    ' False text, which CBool parses back.
                    dr(0) = CInt(stArray.Item(i)(0))           'DATA整数
                    dr(1) = CBool(stArray.Item(i)(1))
                    dr(2) = stArray.Item(i)(2)
                    dr(3) = stArray.Item(i)(3)
                    dr(4) = CInt(stArray.Item(i)(4))
                End With
                df.Rows.Add(dr)
            Next

            ' The grid and DtTblMOT get separate copies, so editing the grid leaves HenkouAri's
            ' baseline untouched.
            DataGridView1.DataSource = df.Copy
            Call DGVset()

            DtTblMOT = df.Copy
            df.Clear()
            df.Dispose()

        Catch ex As Exception
            rc = True
            Err.Clear()
        End Try

        Return rc
    End Function
#End Region
#Region " ■ テキスト[S]保存・・・      "
    ''' <summary>
    ''' Writes the bound grid table as tab-separated Shift_JIS text: one line of column captions,
    ''' then one unquoted line per row in the current row order. Returns True on any failure, and
    ''' the callers here do not use the result.
    ''' </summary>
    Private Function SThozon(ByVal csvPath As String) As Boolean

        Dim rc As Boolean = False
        Dim colCount As Integer
        Dim df As DataTable
        Dim enc As System.Text.Encoding
        Dim i, lastCol As Integer
        Dim row As DataRow
        Dim writer As System.IO.StreamWriter
        Dim field As String
        Dim data As String

        Try
            ' The table written is whatever is bound now, so moves, checks and edited names are
            ' all saved; the default first row comes out as 1, True, No, No and 0 separated by
            ' tabs.
            df = DataGridView1.DataSource
            enc = System.Text.Encoding.GetEncoding("Shift_JIS")
            writer = New System.IO.StreamWriter(csvPath, False, enc)

            colCount = df.Columns.Count
            lastCol = colCount - 1

            '------------------ ヘッダー -------------------
            For i = 0 To colCount - 1
                field = df.Columns(i).Caption
                writer.Write(field)
                ' Tabs go only between fields: with 5 columns lastCol is 4, so tabs follow fields
                ' 0 to 3 and none follows the last.
                If lastCol > i Then
                    writer.Write(vbTab)
                End If
            Next
            writer.Write(vbCrLf)

            '------------------ データ -------------------
            For Each row In df.Rows
                For i = 0 To colCount - 1
                    data = row(i).ToString
                    writer.Write(data)
                    If lastCol > i Then
                        writer.Write(vbTab)
                    End If
                Next
                writer.Write(vbCrLf)
            Next

            writer.Close()
            writer.Dispose()
            df.Dispose()

        Catch ex As Exception
            rc = True
            Err.Clear()
        End Try

        Return rc
    End Function
#End Region
#Region " ■ データテーブル設定           ' "
    '-----------------------------------------------------------------------
    '   データテーブル設定
    '-----------------------------------------------------------------------
    Private Sub DtTbSet(ByRef DtTbl As DataTable)

        Dim dr1 As DataRow

        '-----------------------------------------------
        '  【 データテーブル設定  】 
        '-----------------------------------------------
        With DtTbl
            ' Adds the five layout columns to a table that must not already have them, then one
            ' checked row per output item. Column 4 is the item number: 0 means a running row
            ' number, and any other value is used by the writers as a column index into
            ' Form1.DataGridView1.
            .Columns.Add("No", System.Type.GetType("System.Int32"))
            .Columns.Add("表示", System.Type.GetType("System.Boolean"))
            .Columns.Add("項目名", System.Type.GetType("System.String"))
            .Columns.Add("出力の項目名", System.Type.GetType("System.String"))
            .Columns.Add("項目No", System.Type.GetType("System.Int32"))
        End With

        '----------------  No ------------
        dr1 = DtTbl.NewRow '第一行追加
        dr1(0) = 1             '  No
        dr1(1) = True          '  表示
        dr1(2) = "No"          '  項目名
        dr1(3) = "No"          '  出力の項目名
        dr1(4) = 0             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- ファイル名 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 2             '  No
        dr1(1) = True          '  表示
        dr1(2) = "ファイル名"  '  項目名
        dr1(3) = "ファイル名"  '  出力の項目名
        dr1(4) = 1             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- 別　名 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 3             '  No
        dr1(1) = True          '  表示
        dr1(2) = "別名"        '  項目名
        dr1(3) = "別名"        '  出力の項目名
        dr1(4) = 2             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- サイズ(Byte) -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 4             '  No
        dr1(1) = True          '  表示
        dr1(2) = "サイズ(Byte)"        '  項目名
        dr1(3) = "サイズ(Byte)"        '  出力の項目名
        dr1(4) = 4             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- 更新日時 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 5             '  No
        dr1(1) = True          '  表示
        dr1(2) = "更新日時"        '  項目名
        dr1(3) = "更新日時"        '  出力の項目名
        dr1(4) = 5             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- CRC32 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 6             '  No
        dr1(1) = True          '  表示
        dr1(2) = "CRC32"        '  項目名
        dr1(3) = "CRC32"        '  出力の項目名
        dr1(4) = 6             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- MD5 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 7             '  No
        dr1(1) = True          '  表示
        dr1(2) = "MD5"        '  項目名
        dr1(3) = "MD5"        '  出力の項目名
        dr1(4) = 7             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- SHA-1 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 8             '  No
        dr1(1) = True          '  表示
        dr1(2) = "SHA-1"        '  項目名
        dr1(3) = "SHA-1"        '  出力の項目名
        dr1(4) = 8             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- ボリュームシリアル番号 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 9             '  No
        dr1(1) = True          '  表示
        dr1(2) = "ボリュームシリアル番号"        '  項目名
        dr1(3) = "ボリュームシリアル番号"        '  出力の項目名
        dr1(4) = 9             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- フォルダ -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 10             '  No
        dr1(1) = True          '  表示
        dr1(2) = "フォルダ"        '  項目名
        dr1(3) = "フォルダ"        '  出力の項目名
        dr1(4) = 10             '  項目No
        DtTbl.Rows.Add(dr1)

        '---------------- 識別名 -----------
        dr1 = DtTbl.NewRow
        dr1(0) = 11            '  No
        dr1(1) = True          '  表示
        dr1(2) = "識別名"      '  項目名
        dr1(3) = "識別名"      '  出力の項目名
        ' Unlike the rows above, this item number differs from No: this row reads column 14 of
        ' Form1.DataGridView1.
        dr1(4) = 14            '  項目No
        DtTbl.Rows.Add(dr1)

    End Sub
#End Region
#Region "DGVset・・・"
    Private Sub DGVset()
        Dim col As DataGridViewColumn

        With DataGridView1

            ' StandardTab makes Tab leave the grid instead of moving between cells, and one full
            ' row is selected at a time, matching the row-based moves.
            .StandardTab = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.SelectionBackColor = Color.DarkBlue
            .DefaultCellStyle.SelectionForeColor = Color.White

            ' Columns 0 (No) and 4 (item number) are hidden and, with column 2 (項目名), read-only,
            ' which leaves only the check column 1 and the output-name column 3 editable.
            .Columns(0).Visible = False
            .Columns(4).Visible = False

            .RowHeadersWidth = 25
            .Columns(0).Width = 50
            .Columns(1).Width = 40
            .Columns(2).Width = 200
            .Columns(3).Width = 200

            ' The user cannot add or delete rows, so the layout always holds the rows that were
            ' loaded or built by DtTbSet.
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False

            .Columns(0).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(4).ReadOnly = True

        End With

        ' Sorting is turned off so the on-screen row order stays the output column order that
        ' GyouUP and GyouDown manage.
        For Each col In DataGridView1.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub
#End Region
#Region " EditingControlShowing・・・ "
    '-------------------------------------------------------------------
    ' EditingControlShowing
    '-------------------------------------------------------------------
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing

        ' The text-box editing control is reused between cells, so the handler is removed before
        ' it might be added again; it is attached only while editing the output-name column 3.
        If TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then
            Dim dgv As DataGridView = _
              DirectCast(sender, DataGridView)

            'イベントハンドラを削除
            '削除しないとイベントハンドラが重複して追加される
            Dim tb As DataGridViewTextBoxEditingControl = _
                DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress

            If dgv.CurrentCell.OwningColumn.Index = 3 Then
                AddHandler tb.KeyPress, _
                    AddressOf dataGridViewTextBox_KeyPress
            End If
        End If
    End Sub

    Private Sub dataGridViewTextBox_KeyPress( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Esc while editing is consumed and the keystroke string ^Z is sent to the editor through
        ' SendKeys.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            SendKeys.Send("^Z")
        End If
    End Sub

#End Region
#Region " DataGridView1_MouseClick "
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        Dim RC, CC As Integer
        RC = DataGridView1.CurrentCell.RowIndex
        CC = DataGridView1.CurrentCell.ColumnIndex

        ' Only a click that leaves the current cell in column 3 opens the editor; clicks elsewhere
        ' keep the highlight set by CellClick.
        If CC = 3 Then
            DataGridView1(1, RC).Style.BackColor = Color.White
            DataGridView1(2, RC).Style.BackColor = Color.White
            DataGridView1(3, RC).Style.BackColor = Color.White
            DataGridView1(3, RC).Selected = True
            DataGridView1.BeginEdit(False)
        End If

    End Sub


#End Region
End Class
