Imports System.Data.OleDb
Imports System.Text

''' <summary>
''' Data access for the catalogue. Each method opens its own OLE DB connection to the Jet .mdb,
''' builds its SQL by concatenating text, and shows a MessageBox on error. The Boolean methods
''' return True on error and False on success. The 管理 and 識別 lists loaded for the combo boxes are
''' kept in parallel arrays.
''' </summary>
Public Class Class共通＿DB
    Implements IDisposable

    '  モジュール ファイルの変数参照を変換するために元々クラスであった時の変数を追加

    ' 共通変数
    Public StrDbFile As String = Application.StartupPath & "\CfFlKanri.mdb"
    ''' <summary>
    ''' Built once from StrDbFile when the object is created. Assigning StrDbFile later does not
    ''' change this connection string.
    ''' </summary>
    Public StrSetuzoku As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & StrDbFile & ";Persist Security Info=False"

    '  シングルクォーテーションを2つに置換（格納）
    Function FixForSQL(ByVal tmpText1 As String) As String
        Dim tmpText2 As String
        tmpText2 = tmpText1
        tmpText2 = Replace(tmpText2, "'", "''")
        FixForSQL = tmpText2
    End Function

#Region "グローバル変数定義"
    '管理構成名 マスタの値を格納する
    Public KanriDmID() As Integer    '表示順の識別ID
    Public KanriCD() As String       '識別ID
    Public KanriMei() As String      '識別名
    Public KanriJyun() As String     '表示順
    Public KanriSu As Integer        '管理の数[注意：マスタのテーブル件数ではない ﾃﾞｰﾀベース 0ベース]

    '識別ボタン マスタの値を格納する
    Public SkbtDmID() As Integer    '表示順の識別ID
    Public SkbtCD() As String       '識別ID
    Public SkbtMei() As String      '識別名
    Public SkbtJyun() As String     '表示順
    Public SkbtFold() As String     'フォルダ
    Public SkbtKanri() As Integer   '管理ID
    Public SkbtSubDr() As Boolean   'サブドライブ（=false 含まない）
    Public SkbtKakushi() As Boolean  '隠しフォルダ（=false 含まない）
    Public SkbtSu As Integer         '識別の数[注意：マスタのテーブル件数ではない ﾃﾞｰﾀベース 0ベース]
#End Region

#Region "マスタ 件数(最大値)を算出"
    'マスタのフィールドが数値型(long型)の場合  件数(最大値)を取得
    '   戻り値 : Recode数 or Max値
    '
    Function HyoujiMax(ByVal MstName As String, ByVal FieldNm As String) As Integer
        ' HyoujiMax runs SELECT MAX(field) FROM table on its own connection. It returns 0 for an
        ' empty table or a NULL maximum, and -1 when the query fails.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        ' -1 is what the caller gets when anything in the Try throws. An empty table gives 0, so a
        ' result below zero always means an error.
        Dim i As Integer = -1
        Dim RcSu As String
        Dim CmmSQL As String
        ' MstName and FieldNm go into the SQL text as they are, so they must be valid Jet table
        ' and column names. For example, T3フォルダ and フォルダID give SELECT MAX(フォルダID) FROM T3フォルダ.
        CmmSQL = "SELECT MAX(" & FieldNm & ") FROM " & MstName
        Try
            DB1Connection = New OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            DB1Command = New OleDbCommand(CmmSQL, DB1Connection)
            ' On an empty table the scalar is DBNull, and its ToString gives an empty string,
            ' which the next test turns into 0. A maximum of 12 comes back as the text "12".
            RcSu = DB1Command.ExecuteScalar.ToString
            If Trim(RcSu) = "" Then
                i = 0
            Else
                ' Assigning the String to an Integer converts it implicitly, so "12" becomes 12.
                ' Text that is not a whole number in Integer range throws here, and i stays -1.
                i = RcSu
            End If
        Catch ex As Exception
            MessageBox.Show(MstName & " マスタの " & FieldNm & " フィールドの 最大値を取得でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            ' The exception is already handled by this Catch. Err.Clear only resets the Visual
            ' Basic Err object, the same as in every Catch of this class.
            Err.Clear()
        End Try
        ' Cleanup runs after the Try on both the success path and the error path. The command is
        ' disposed before the connection that it used.
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return i
    End Function
#End Region

#Region "管理  DBの読込処理"
    ' 管理 マスタから、以下の配列にデータ格納
    '   KanriDmID  : 識別ID（long型）
    '   KanriCD    : 管理ID 001～
    '   KanriMei   : 管理名
    '   KanriJyun  : 表示順
    '   KanriSu    : レコード数
    '   引数
    '       MtSw   0:ﾃﾞｰﾀあり 1:　〃なし（抽出）  2:　〃なし
    '       ComboBox1 : コンボボックス
    '
    '   メモ：　戻り値の設定
    '       （true)：抽出処理でエラー
    '       （ret) ：抽出処理継続
    '
    Public Function DbGetSqlComboBox(ByVal MtSw As Integer, ByRef ComboBox1 As ComboBox) As Boolean
        ' DbGetSqlComboBox loads all of M管理名 into the Kanri arrays and the combo box, in 表示順
        ' order. KanriIDsearch and DbGetSql2ComboBox later read those arrays.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        ' ret stays True unless the whole Try finishes. So any exception gives True, the error
        ' value that callers of this class test for.
        Dim ret As Boolean = True
        Dim i As Integer, j As Integer   'レコード数
        ' 抽出するテーブル名
        Dim MstNm As String = "M管理名"
        Dim LineNn As String

        ' The combo box is emptied before the database is touched. After a failed load it shows no
        ' items rather than the previous list.
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""

        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            '
            '管理　マスタのテーブルの件数を取得
            LineNn = "Select Count(*) From " & MstNm
            DB1Command = New OleDbCommand(LineNn, DB1Connection)
            ' The row count sizes the arrays. ExecuteScalar returns an Object that is converted to
            ' Integer when it is assigned to j.
            j = DB1Command.ExecuteScalar
            '　管理名　格納変数 再定義(注意：１ベース)
            '   0～"件数"　ﾃｰﾌﾞﾙの件数を格納可能
            ReDim KanriDmID(j)
            ReDim KanriCD(j)
            ReDim KanriMei(j)
            ReDim KanriJyun(j)
            '
            If MtSw = 0 Then
                LineNn = "Select 管理ID,管理名 From M管理名 Order By 表示順"
                DB1Command = New OleDbCommand(LineNn, DB1Connection)
                DB1DataReader = DB1Command.ExecuteReader()
                i = 0
                While DB1DataReader.Read()
                    ' j is reused for each row's 管理ID and no longer holds the row count. GetInt32
                    ' needs 管理ID to be a non-NULL 32-bit integer column, or the read throws into
                    ' the Catch.
                    j = DB1DataReader.GetInt32(0)
                    KanriDmID(i) = j
                    ' A NULL 管理名 is stored as an empty string, so each slot filled by the read
                    ' holds a String, never Nothing.
                    Dim obj As Object = DB1DataReader.GetValue(1)
                    If obj Is DBNull.Value Then
                        KanriMei(i) = ""
                    Else
                        KanriMei(i) = obj.ToString
                    End If
                    ' Combo item i and array slot i describe the same row, so a selected index
                    ' maps straight back to KanriDmID of that index.
                    ComboBox1.Items.Add(KanriMei(i))
                    i = i + 1
                End While
                KanriSu = i   '件数をカウント
            Else
                LineNn = "Select 管理ID,管理名,表示順 From M管理名 Order By 表示順"
                DB1Command = New OleDbCommand(LineNn, DB1Connection)
                DB1DataReader = DB1Command.ExecuteReader()
                i = 0
                While DB1DataReader.Read()
                    j = DB1DataReader.GetInt32(0)
                    ' 管理ID 7 becomes "00007". An ID of six or more digits keeps all its digits, so
                    ' items are only aligned while IDs stay under 100000.
                    KanriCD(i) = String.Format("{0:00000}", j)
                    KanriDmID(i) = j
                    Dim obj As Object = DB1DataReader.GetValue(1)
                    If obj Is DBNull.Value Then
                        KanriMei(i) = ""
                    Else
                        KanriMei(i) = obj.ToString
                    End If
                    ' 表示順 is read with GetInt32 as well, so it must not be NULL in any row.
                    j = DB1DataReader.GetInt32(2)
                    ' With ID 3, order 12 and name 書類, the item added next reads "00003 00012 書類".
                    KanriJyun(i) = String.Format("{0:00000}", j)
                    '   ｺﾝﾎﾞﾎﾞｯｸｽ表示項目
                    ComboBox1.Items.Add(KanriCD(i) & " " & KanriJyun(i) & " " & KanriMei(i))
                    i = i + 1
                End While
                KanriSu = i   '件数をカウント
            End If
            ' The reader is closed before its connection. The cleanup below closes both again on
            ' either path.
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception   ' 処理でｴﾗｰが発生した場合
            MessageBox.Show(MstNm & " マスタの 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        '   後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function

    '　管理テーブル　識別ID (long)から テーブルより管理名を返す
    Public Function KanriIDsearch(ByVal KanriID As Integer) As String
        ' An ID that matches no loaded row gives an empty string.
        Dim ret2 As String = ""
        Dim wki As Integer
        ' 配列をサーチ
        For wki = 0 To KanriSu
            ' The search is linear in 表示順 order, and the first equal ID wins. It runs up to
            ' KanriSu inclusive, which ReDim(count) makes a valid index. DbGetSqlComboBox must
            ' have filled the arrays before this is called.
            If KanriDmID(wki) = KanriID Then
                ret2 = KanriMei(wki)
                Exit For
            End If
        Next
        Return ret2
    End Function
#End Region

#Region "DataGridView "
    '   DataGridView 作成(マスタテーブル() 最大3項目)
    '   ｏ：マスタテーブルを使用
    '   ｏ 項目名：　strNm
    '   ｏ コードについてはstrNm + "ID"とする
    '      項目名と"名"称　テーブルの項目名 戻り(インスタンス) DtTbl
    '
    '   表示順で抽出
    Public Function DbGetSqlGet(ByVal strMstNm As String, ByVal strNm As String, ByRef DtTbl As DataTable) As Boolean
        ' DbGetSqlGet fills the caller's DataTable with No, コード, name and 表示順 from any master
        ' table that follows the same <strNm>ID, <strNm>名, 表示順 naming. This is the table that
        ' DbGetSqlPut later writes back from the grid.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        ' True means an error, the same as in the other methods of this class.
        Dim ret As Boolean = True

        '　表示項目の設定　
        Dim i As Integer, j As Integer   'レコード数
        Dim DtRow As DataRow            'データーテーブルの行
        Dim CmmLine As String           'SQL文

        ' Columns.Add throws on a name the table already has, and this happens before the Try. The
        ' caller should pass a table with no columns, such as a new DataTable.
        With DtTbl                        'テーブルに 項目名　レコードを作成する
            ' Column positions matter elsewhere: DbGetSqlPut reads the ID from column 1 of a grid
            ' bound to this layout.
            .Columns.Add("No", System.Type.GetType("System.Int32"))
            .Columns.Add("コード", System.Type.GetType("System.Int32"))
            .Columns.Add(strNm & "名", System.Type.GetType("System.String"))
            .Columns.Add("表示順", System.Type.GetType("System.Int32"))
        End With
        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()

            'ポップアップメニュー マスタのDBの読込　データ追加処理
            CmmLine = "Select " & strNm & "ID," & strNm & "名,表示順 From " & strMstNm & " Order By 表示順"
            ' strNm names both columns. With strNm 管理 and strMstNm M管理名 the query is Select
            ' 管理ID,管理名,表示順 From M管理名 Order By 表示順. The ID and order columns must be non-NULL
            ' integers.
            DB1Command = New OleDbCommand(CmmLine, DB1Connection)
            '　選択したマスタのDB接続と読込字　処理
            DB1DataReader = DB1Command.ExecuteReader()
            i = 0
            While DB1DataReader.Read()
                ' テーブルのレコード作成
                DtRow = DtTbl.NewRow
                ' No is the 0-based position in 表示順 order, not a stored value. The first row gets
                ' 0.
                DtRow(0) = i  'データグリッドビューの行Noを追加
                j = DB1DataReader.GetInt32(0)
                DtRow(1) = j
                Dim obj As Object = DB1DataReader.GetValue(1)
                If obj Is DBNull.Value Then
                    DtRow(2) = ""
                Else
                    DtRow(2) = obj.ToString
                End If
                j = DB1DataReader.GetInt32(2)
                DtRow(3) = j
                DtTbl.Rows.Add(DtRow)    'データグリッドビューの行追加
                i = i + 1
                ' DoEvents processes pending window messages so the form repaints during a long
                ' read. Other event handlers can run here before the loop continues.
                Application.DoEvents()
            End While
            ' Only KanriSu is updated here. The Kanri arrays keep whatever DbGetSqlComboBox last
            ' loaded.
            If strMstNm = "M管理名" Then KanriSu = i   '件数をカウント
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception   ' 処理でｴﾗｰが発生した場合
            MessageBox.Show(strMstNm & " マスタの 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Rewrites 表示順 as 1..n in the grid's current row order, taking each ID from grid column 1 (コード
    ''' in DbGetSqlGet's layout). For example, rows with codes 7, 3, 5 get orders 1, 2, 3. All
    ''' updates share one transaction, so a failure leaves every order unchanged.
    ''' </summary>
    Public Function DbGetSqlPut(ByVal strMstNm As String, ByVal strNm As String, ByVal DataGridView1 As DataGridView) As Boolean
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        ' ret becomes False only after the commit succeeds.
        Dim ret As Boolean = True
        '　更新項目の設定　
        Dim top_wkID, wkFC As String

        Dim CmmLine As String
        Dim Tx As OleDbTransaction    'トランザクションオブジェクト
        Try
            ' One connection and one transaction cover every row, so either all 表示順 values change
            ' or none do.
            DB1Connection = New OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            Tx = DB1Connection.BeginTransaction()
            Dim wki As Integer
            '  処理件数処理１件ずつ処理
            For wki = 0 To DataGridView1.Rows.Count - 1
                ''　ID取得　DB入力の時
                '   ｺｰﾄﾞ取得　0ベース　0件目から処理
                top_wkID = DataGridView1(1, wki).Value.ToString
                ' wkFC is a String, and wki + 1 is converted to it, so grid row 0 writes 表示順 1.
                wkFC = wki + 1
                ' The ID from the grid goes into the SQL unquoted, so column 1 must hold a number.
                ' With strNm 識別, ID 7 and row 0 the statement reads Update T1識別名 Set 表示順 =1 Where
                ' 識別ID =7.
                CmmLine = "Update " & strMstNm & " Set  " & "表示順 =" & wkFC & " Where " & strNm & "ID =" & top_wkID
                '   DBに追加
                DB1Command = DB1Connection.CreateCommand()
                DB1Command = New OleDbCommand(CmmLine, DB1Connection)
                DB1Command.Connection = DB1Connection
                ' OLE DB rejects a command on a connection that has a pending local transaction
                ' unless the command's Transaction is set. This assignment is what lets each
                ' update run inside Tx.
                DB1Command.Transaction = Tx
                DB1Command.ExecuteNonQuery()
            Next
            '　DBコミット（更新）
            Tx.Commit()
            DB1Connection.Close()
            ret = False
            ' 更新完了！！

            Form1.BackupSW = True

        Catch ex As Exception
            ' Rollback undoes every row already updated in this call, so the table keeps the order
            ' it had before the call.
            Tx.Rollback() 'ロールバック     〃
            MessageBox.Show(strMstNm & " 表示順変更できませんでした。" & vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        ' The transaction is disposed only after it has been committed or rolled back.
        If Not Tx Is Nothing Then
            Tx.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function

#End Region

#Region "識別ボタン  DBの読込処理"
    ' 識別ボタン マスタから、以下の配列にデータ格納
    '   SkbtDmID  : 識別ID（long型）
    '   SkbtCD    : 識別ボタンID 001～
    '   SkbtMei   : ボタン表示　1+2段目
    '   SkbtJyun  : 表示順
    '   SkbtFold  : フォルダを格納
    '   SkbtKanri : 管理ID(long)を格納　 管理名は参照用セットされる→KanriIDsearch①
    '   SkbtSubDr : サブドライブ（=false 含まない）
    '   SkbtKakushi : 隠しフォルダ（=false 含まない）

    '   SkbtSu : レコード数
    '   ComboBox1 : コンボボックス

    Public Function DbGetSql2ComboBox(ByVal MtSw As Integer, ByRef ComboBox1 As ComboBox) As Boolean
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        Dim ret As Boolean = True
        ' tmpI holds the Shift_JIS byte length of each 管理 name, used for the padding below.
        Dim i As Integer, j As Integer, tmpI As Integer    'レコード数
        Dim wkiJyun As String
        Dim wkt, wkTe As String
        Dim wkc As Boolean
        ' 抽出するテーブル名
        Dim MstNm As String = "T1識別名"
        Dim LineNn As String

        ComboBox1.Items.Clear()
        ComboBox1.Text = ""

        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            '
            '識別名　マスタのテーブルの件数を取得
            LineNn = "Select Count(*) From " & MstNm
            DB1Command = New OleDbCommand(LineNn, DB1Connection)
            ' i holds the row count only until the reads below reuse it for column values.
            i = DB1Command.ExecuteScalar
            '　識別ID　格納変数 再定義(注意：１ベース)
            '   0～"件数"　ﾃｰﾌﾞﾙの件数を格納可能
            ReDim SkbtDmID(i)
            ReDim SkbtCD(i)
            ReDim SkbtMei(i)
            ReDim SkbtJyun(i)
            ReDim SkbtFold(i)
            ReDim SkbtKanri(i)
            ReDim SkbtSubDr(i)
            ReDim SkbtKakushi(i)
            '
            If MtSw = 0 Then
                LineNn = "Select 識別ID,識別名,表示順 From T1識別名 Order By 表示順"
                DB1Command = New OleDbCommand(LineNn, DB1Connection)
                DB1DataReader = DB1Command.ExecuteReader()
                j = 0
                While DB1DataReader.Read()
                    ' 識別ID must be a non-NULL integer. GetInt32 throws otherwise, and the load
                    ' stops in the Catch.
                    i = DB1DataReader.GetInt32(0)
                    SkbtDmID(j) = i
                    Dim obj As Object = DB1DataReader.GetValue(1)
                    If obj Is DBNull.Value Then
                        SkbtMei(j) = ""
                    Else
                        SkbtMei(j) = obj.ToString
                    End If
                    ' Item index j matches array index j, as in DbGetSqlComboBox.
                    ComboBox1.Items.Add(SkbtMei(j))
                    j = j + 1
                End While
                SkbtSu = j
                '
            Else
                ' The seven columns are read by position 0 to 6. Reordering this Select list means
                ' changing every GetInt32, GetValue and GetBoolean below.
                LineNn = "Select 識別ID,識別名,表示順,フォルダ指定,管理ID,サブフォルダ,隠しフォルダ From T1識別名 Order By 表示順"
                DB1Command = New OleDbCommand(LineNn, DB1Connection)
                DB1DataReader = DB1Command.ExecuteReader()
                j = 0
                While DB1DataReader.Read()
                    i = DB1DataReader.GetInt32(0)
                    ' ID 2 becomes "00002".
                    SkbtCD(j) = String.Format("{0:00000}", i)   'ＣＤの抽出
                    SkbtDmID(j) = i
                    Dim obj As Object = DB1DataReader.GetValue(1)   '識別名の処理
                    If obj Is DBNull.Value Then
                        SkbtMei(j) = ""
                    Else
                        SkbtMei(j) = obj.ToString
                    End If
                    ' 表示順 must be non-NULL. It is shown padded to five digits, so 10 becomes
                    ' "00010".
                    i = DB1DataReader.GetInt32(2)           '表示順の処理
                    wkiJyun = String.Format("{0:00000}", i) '表示順
                    SkbtJyun(j) = wkiJyun
                    ' A NULL フォルダ指定 becomes an empty string.
                    obj = DB1DataReader.GetValue(3)         'フォルダ名の処理
                    If obj Is DBNull.Value Then
                        SkbtFold(j) = ""
                    Else
                        SkbtFold(j) = obj.ToString
                    End If
                    ' 管理ID must be non-NULL. It is kept as a number in SkbtKanri and also turned
                    ' into a name for display.
                    i = DB1DataReader.GetInt32(4)           '管理ID（主キー）の処理
                    SkbtKanri(j) = i
                    ' KanriIDsearch reads the arrays filled by DbGetSqlComboBox, so that method
                    ' must have run before this loop.
                    wkt = KanriIDsearch(i)     '管理名取り込み＜≪重要≫＞
                    ' The 管理 name is made exactly 68 Shift_JIS bytes wide, so the 識別名 after it
                    ' starts at the same column in every item. A 10-byte name gets 58 spaces; a
                    ' longer name is cut by fStrCut.
                    tmpI = Encoding.GetEncoding("shift-jis").GetByteCount(wkt)
                    If tmpI > 68 Then
                        ' fStrCut returns a string of exactly 68 bytes here, so the column stays
                        ' aligned for long names too.
                        wkTe = fStrCut(wkt, 68)
                    Else
                        wkTe = wkt & Space(68 - tmpI)
                    End If
                    ' GetBoolean throws on a NULL サブフォルダ or 隠しフォルダ, which ends the whole load in
                    ' the Catch below.
                    wkc = DB1DataReader.GetBoolean(5)       'サブフォルダ
                    ' SkbtSubDr and SkbtKakushi keep the raw flags for the row's later use.
                    SkbtSubDr(j) = wkc
                    '隠しフォルダ
                    wkc = DB1DataReader.GetBoolean(6)
                    SkbtKakushi(j) = wkc
                    ' The item text is "<5-digit ID> <5-digit 表示順> <68-byte 管理 name><識別名>". For
                    ' example, ID 2 with order 10 starts "00002 00010 ".
                    ComboBox1.Items.Add(SkbtCD(j) & " " & SkbtJyun(j) & " " & wkTe & SkbtMei(j))
                    j = j + 1
                End While
                ' SkbtSu is the number of rows read. SkbtIDsearch relies on it as its loop limit.
                SkbtSu = j
            End If
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception   ' 処理でｴﾗｰが発生した場合
            MessageBox.Show(MstNm & " マスタの 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        '   後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Close()
        End If
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function
    ' 文字数に　nLen　を指定すると、指定バイトで切り取り　末尾1バイトの文字を削除する処理
    Public Function fStrCut(ByVal Mystring As String, ByVal nLen As Integer) As String
        ' Widths are measured in Shift_JIS bytes, where half-width characters take 1 byte and
        ' full-width ones take 2. The same measure is used in DbGetSql2ComboBox.
        Dim enc As Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' バイト数を求める
        Dim tmpi As Integer = enc.GetByteCount(Mystring)
        ' 指定バイト数から文字列を取り出す
        Dim TextcutKD As String
        Dim bytData() As Byte
        '   空白時
        If nLen < 1 Or Mystring.Length < 1 Then
            Return Mystring
        End If
        ' Text that already fits pads up to nLen bytes. Text longer than nLen is cut below.
        If tmpi <= nLen Then
            ' Shorter text is padded with spaces. PadRight counts characters, so the extra bytes
            ' of double-byte characters are subtracted from the width. For example, "日本A" is 3
            ' characters and 5 bytes, so with nLen 8 it is padded to 6 characters, which is 8
            ' bytes.
            Return Mystring.PadRight(nLen - (tmpi - Mystring.Length), " "c)
        End If
        '* Byte()-->文字列に戻す
        bytData = enc.GetBytes(Mystring)
        ' Longer text is decoded from its first nLen bytes only, so the cut can fall between the
        ' two bytes of one character.
        TextcutKD = enc.GetString(bytData, 0, nLen)
        '  切り取った末尾が1Byteの半分や記号の場合の処理
        If TextcutKD.EndsWith(ControlChars.NullChar) Or TextcutKD.EndsWith("・") Then    '末尾が"\0"か'・'の判定
            TextcutKD = enc.GetString(bytData, 0, nLen - 1) & " " '文字列を減らす
        End If
        Return TextcutKD
    End Function

    '　管理テーブル　識別ID (long)から テーブルより識別名を返す
    Public Function SkbtIDsearch(ByVal SkbtID As Integer) As String
        ' An ID that matches no loaded row gives an empty string.
        Dim ret2 As String = ""
        Dim wki As Integer
        ' 配列をサーチ
        For wki = 0 To SkbtSu
            ' The search is linear up to SkbtSu inclusive, and the first match wins.
            ' DbGetSql2ComboBox must have filled the arrays first.
            If SkbtDmID(wki) = SkbtID Then
                ret2 = SkbtMei(wki)
                Exit For
            End If
        Next
        Return ret2
    End Function
#End Region

#Region "抽出レコード数カウント(Count)"
    ' 　抽出レコード数カウント
    '    引数　：　パス付き　フル名
    Function RcSu(ByVal StrSQL As String, ByVal MstName As String) As Integer
        ' RcSu runs any single-value query on its own connection and returns the value as an
        ' Integer.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        ' -1 means the query failed. A NULL result, as from MAX over no rows, gives 0.
        Dim i As Integer = -1
        Dim wkRcSu As String
        '
        Try
            DB1Connection = New OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            ' StrSQL is run as given and must return one value, such as a Select Count(*). MstName
            ' only names the table in the error message.
            DB1Command = New OleDbCommand(StrSQL, DB1Connection)
            ' A NULL scalar gives empty text here, which the next test maps to 0.
            wkRcSu = DB1Command.ExecuteScalar.ToString
            If Trim(wkRcSu) = "" Then
                i = 0
            Else
                ' The implicit String to Integer conversion throws on non-numeric text, which
                ' leaves i at -1.
                i = wkRcSu
            End If
        Catch ex As Exception
            MessageBox.Show(MstName & " 抽出したレコード数を取得するでエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return i
    End Function
#End Region

#Region "SQLコマンドの実行処理 Common"
    ' 　削除　●　更新
    '   引数　：　SQL文
    Function DbCmmSQL(ByVal StrSQL As String) As Boolean
        ' DbCmmSQL runs one caller-built Delete or Update statement in its own transaction and
        ' returns True on error. EdtT4 uses it for checksum updates.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim Tx As OleDbTransaction    'トランザクションオブジェクト
        ' ret stays True unless the commit is reached.
        Dim ret As Boolean = True
        Try
            DB1Connection = New OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            ' A single statement still gets a transaction, so a failing statement leaves no
            ' partial change behind.
            Tx = DB1Connection.BeginTransaction() 'トランザクションの開始
            ' ここからコマンドの実行
            Try
                ' The inner Try covers the work after the transaction exists and can roll back.
                ' The outer Catch covers failing to open the connection or to begin the
                ' transaction.
                DB1Command = DB1Connection.CreateCommand()
                DB1Command = New OleDbCommand(StrSQL, DB1Connection)
                DB1Command.Connection = DB1Connection
                ' Without this, OLE DB refuses to run the command while the connection has an open
                ' transaction.
                DB1Command.Transaction = Tx
                DB1Command.ExecuteNonQuery()
                ' Commit comes before Close. The connection is closed again in the cleanup below,
                ' after the Try.
                Tx.Commit()
                DB1Connection.Close()
                ret = False
                ' Form1.BackupSW is set True after every committed change in this class.
                Form1.BackupSW = True
            Catch ex As Exception
                ' Rollback undoes the statement, and the message then shows the database error
                ' text.
                Tx.Rollback() 'ロールバック
                MessageBox.Show("処理できませんでした。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
                Err.Clear()
            End Try
        Catch ex As Exception
            ' Reached when the connection cannot open or the transaction cannot start.
            MessageBox.Show("処理できませんでした。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not Tx Is Nothing Then
            Tx.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function
#End Region

#Region "SQLの実行処理 Insert"
    ' 　追加　（StrSQL1で事前処理+StrSQL2+IDNo+StrSQL3で追加処理）
    '   引数　：　ID追加なしの時は、StrSQL1は""とする
    Function DbCmmInSQL(ByVal StrSQL1 As String, ByVal StrSQL2 As String, ByVal StrSQL3 As String, ByRef IDNo As Integer) As Boolean
        ' DbCmmInSQL gets the next ID and inserts one row with it inside one transaction. PutT4
        ' builds its three SQL parts.
        Dim DB1Command2, DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim Tx As OleDbTransaction    'トランザクションオブジェクト
        ' ret stays True unless the commit is reached.
        Dim ret As Boolean = True
        Dim RcSu As String       '識別IDの 最大レコード数
        Dim CmmLine As String    'SQL文字列
        ' IDNo is reset to 0 here and holds the new ID after a commit. If the insert fails after
        ' the ID was computed, IDNo keeps that unused value, so callers must go by the return
        ' value.
        IDNo = 0
        '　DBにデータ追加
        Try
            DB1Connection = New OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            Tx = DB1Connection.BeginTransaction() 'トランザクションの開始
            ' ここからコマンドの実行
            Try
                DB1Command = DB1Connection.CreateCommand()
                ' StrSQL1 must return one value, the current largest ID, as PutT4's Select
                ' MAX(ファイルID) does.
                DB1Command = New OleDbCommand(StrSQL1, DB1Connection)
                DB1Command.Connection = DB1Connection
                DB1Command.Transaction = Tx
                ' The scalar's text goes through CInt below, so it must be a whole number within
                ' Integer range.
                RcSu = DB1Command.ExecuteScalar.ToString
                If Trim(RcSu) = "" Then
                    IDNo = 1
                Else
                    ' The new ID is MAX+1, read inside the same transaction as the insert. MAX 41
                    ' gives 42; an empty table gives NULL, read as "", which gives 1. StrSQL2 &
                    ' IDNo & StrSQL3 must form the whole statement, so StrSQL3 starts with the
                    ' comma after the ID value.
                    IDNo = CInt(RcSu) + 1     '識別IDナンバーの処理
                End If
                ' For PutT4 with MAX 41 the joined text reads Insert Into T4ファイル名 (ファイルID,…)
                ' Values(42,'name',…).
                CmmLine = StrSQL2 & IDNo & StrSQL3
                '   DBに追加
                DB1Command2 = DB1Connection.CreateCommand()
                DB1Command2 = New OleDbCommand(CmmLine, DB1Connection)
                DB1Command2.Connection = DB1Connection
                DB1Command2.Transaction = Tx
                ' The insert runs in the same transaction as the MAX query, so both are committed
                ' or rolled back together.
                DB1Command2.ExecuteNonQuery()
                ' トランザクションコミット
                Tx.Commit()
                ' IDNo now holds the ID of the committed row.
                DB1Connection.Close()
                ret = False
                Form1.BackupSW = True
            Catch ex As Exception
                ' Rolling back leaves the table without the row.
                Tx.Rollback() 'ロールバック     〃
                MessageBox.Show("処理できませんでした。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
                Err.Clear()
            End Try
        Catch ex As Exception
            ' Reached when the connection cannot open or the transaction cannot start. IDNo is
            ' still 0 in that case.
            MessageBox.Show("処理できませんでした。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        DB1Connection.Close()
        If Not DB1Command2 Is Nothing Then
            DB1Command2.Dispose()
        End If
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not Tx Is Nothing Then
            Tx.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function

#End Region

#Region "T4ファイル名 処理群 "
    ''' <summary>
    ''' Uses the caller's open connection cn and leaves it open; only the command and reader are
    ''' disposed here. Looks a file up by exact size, modified time and trimmed name. Returns True
    ''' only on error.
    ''' </summary>
    Public Function GetT4(ByVal FlSiz As Long, ByVal FlDay As Date, ByVal FlNm As String,
                          ByRef CRC32 As String, ByRef MD5 As String, ByRef SHA1 As String,
                          ByRef IDNo As Integer, ByRef cn As OleDb.OleDbConnection) As Boolean
        Dim DB1Command As OleDbCommand
        Dim DB1DataReader As OleDbDataReader
        Dim wkStr As String       ' 関連処理用
        Dim wkSQL As String
        ' ret starts False here, unlike the methods above, and is set True only in the Catch.
        Dim ret As Boolean = False     '   エラー時のフラグ
        ' IDNo still 0 afterwards means no match. In that case the checksum arguments keep the
        ' values the caller passed in.
        IDNo = 0

        Try
            ' The name is trimmed and quote-doubled the same way PutT4 stores it, so a stored name
            ' is found again.
            wkStr = FixForSQL(Trim(FlNm))
            '
            wkSQL = "Select " & "ファイルID,CRC32,MD5,SHA1" & " From T4ファイル名 Where " &
                "サイズ = " & FlSiz & " And  " & "FL更新日時 = #" & FlDay.ToString & "# And " & "ファイル名 = '" & wkStr & "' "
            ' The date literal is FlDay.ToString between # signs, so its text follows the current
            ' culture's date format, as PutT4's does. The size is compared as a plain number.
            DB1Command = New OleDbCommand(wkSQL, cn)
            ' cn must already be open. The caller keeps ownership of it.
            DB1DataReader = DB1Command.ExecuteReader()
            While DB1DataReader.Read()
                ' If several rows match, the last one read wins.
                IDNo = DB1DataReader.GetInt32(0)　' ファイルIDの読込み
                ' Each NULL checksum becomes an empty string. A non-NULL one is copied as text
                ' into the ByRef argument.
                Dim obj As Object = DB1DataReader.GetValue(1)
                If obj Is DBNull.Value Then
                    CRC32 = ""
                Else
                    CRC32 = obj.ToString
                End If
                obj = DB1DataReader.GetValue(2)
                If obj Is DBNull.Value Then
                    MD5 = ""
                Else
                    MD5 = obj.ToString
                End If
                obj = DB1DataReader.GetValue(3)
                If obj Is DBNull.Value Then
                    SHA1 = ""
                Else
                    SHA1 = obj.ToString
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(" T4ファイル名マスタの " & FlNm & " ファイル名 検索中にエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            ret = True
            Err.Clear()
        End Try
        '   後処理
        If Not DB1DataReader Is Nothing Then
            ' Only the reader and command are released. cn stays open for the caller's next
            ' lookup.
            DB1DataReader.Close()
        End If
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Adds one T4ファイル名 row with ID MAX+1 through DbCmmInSQL, and IDNo receives the new ファイルID. The
    ''' name is trimmed and quote-doubled the same way as in GetT4, so a later lookup by name
    ''' matches. Returns True on error.
    ''' </summary>
    Public Function PutT4(ByVal FlSiz As Long, ByVal FlDay As Date, ByVal FlNm As String,
                          ByRef CRC32 As String, ByRef MD5 As String, ByRef SHA1 As String,
                          ByRef IDNo As Integer) As Boolean
        ' ret mirrors DbCmmInSQL's result: True on error.
        Dim ret As Boolean = False     '   エラー時のフラグ
        Dim Result As Boolean          ' DB関連処理戻り値
        Dim wkStr As String       ' 関連処理用
        '
        Dim wkSQL1 As String
        Dim wkSQL2 As String
        Dim wkSQL3 As String
        'マスタ最大値の取得
        wkSQL1 = "Select MAX(" & "ファイルID" & ") From " & "T4ファイル名"

        'T4ファイル名
        wkStr = FixForSQL(Trim(FlNm))

        ' wkSQL2 ends at Values(, and DbCmmInSQL appends the new ID right after it.
        wkSQL2 = "Insert Into " & "T4ファイル名" & " (" & "ファイルID,ファイル名,サイズ,FL更新日時, CRC32 , MD5 , SHA1" & ") Values("
        ' wkSQL3 starts with the comma that follows the ID. The name, date and checksums go in as
        ' quoted text, but only the name passes through FixForSQL. The date is FlDay.ToString in
        ' the current culture, the same text GetT4 matches against, and FlSiz is unquoted.
        wkSQL3 = "," & "'" & wkStr & "'," & FlSiz & ",'" & FlDay.ToString & "','" & CRC32 & "','" & MD5 & "','" & SHA1 & "'" & ")"
        ' IDNo is passed ByRef, so it receives the new ファイルID from DbCmmInSQL.
        Result = DbCmmInSQL(wkSQL1, wkSQL2, wkSQL3, IDNo)
        If Result = True Then
            ret = True
        Else
            ' DbCmmInSQL has already set BackupSW on success, and it is set again here.
            Form1.BackupSW = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Writes the three checksums for one ファイルID; its FL更新日時 stays the file's own. Returns True on
    ''' error.
    ''' </summary>
    Public Function EdtT4(ByVal IDNo As Integer, ByRef CRC32 As String, ByRef MD5 As String, ByRef SHA1 As String) As Boolean
        ' ret mirrors DbCmmSQL's result: True on error.
        Dim ret As Boolean = False     '   エラー時のフラグ
        Dim Result As Boolean          ' DB関連処理戻り値
        Dim CmmLine As String    'SQL文字列
        '
        'T4ファイル名
        CmmLine = "Update " & "T4ファイル名" & " Set " & "CRC32 = '" & CRC32 & "' , MD5 = '" & MD5 & "' , SHA1 = '" & SHA1 & "' Where " &
            "ファイルID = " & IDNo.ToString
        ' The checksum strings are quoted as they are, without FixForSQL. An ID with no matching
        ' row updates nothing and still counts as success.
        Result = DbCmmSQL(CmmLine)
        If Result = True Then
            ret = True
        Else
            Form1.BackupSW = True
        End If
        Return ret
    End Function
#End Region

#Region "T2パス & T3フォルダ　データ追加 処理「SG036Data 追加処理」"
    'Add通常登録貼付（＋ [D1]パス＆フォルダ情報入力）処理

    Public Function PutPassData(ByVal SbID As Integer, ByVal Ztxt2Fd As ArrayList, ByVal DtTbl As DataTable, ByVal DrvNｍ() As String, ByVal DrvSn() As String) As Boolean
        ' PutPassData replaces all folders and paths of one 識別 in a single transaction. It deletes
        ' the old T2パス and T3フォルダ rows, inserts one folder per Ztxt2Fd entry, then inserts one
        ' path per DtTbl row that links a file to its folder.
        Dim DB1Command2, DB1Command As OleDbCommand
        '
        Dim DB1Connection As OleDbConnection
        Dim Tx As OleDbTransaction      'トランザクションオブジェクト
        '　表示項目の設定で使用
        Dim i As Integer, j, k As Integer
        ' ImpNo is first the next フォルダID, then the next パスID.
        Dim ImpNo As Integer
        Dim FlNm() As String
        Dim FdID() As Integer　'フォルダidの戻り
        Dim VolSum As String
        Dim NwFd, NwFf As String '変更
        Dim FcID As Integer
        Dim CmmLine As String    'SQL文字列
        Dim wkSQL As String      '　SQL文
        Dim wkd As String
        Dim wke As Long

        Dim Result As Boolean = False ' DB関連処理戻り値

        Dim DtRow As DataRow   'データーテーブルの行

        ' ret starts False and is set True by any Catch.
        Dim ret As Boolean = False     '   エラー時のフラグ

        ' Erase sets both arrays to Nothing, so folder matching starts from an empty list on every
        ' call.
        Erase FdID
        Erase FlNm

        Try
            DB1Connection = New OleDbConnection(StrSetuzoku)
            DB1Connection.Open()          ' DB接続
            ' One transaction spans the deletes and both insert loops, so any failure leaves the
            ' 識別's old folders and paths in place.
            Tx = DB1Connection.BeginTransaction()
            '
            '   Delete 文
            Try
                DB1Command = DB1Connection.CreateCommand()
                'T2パス　削除
                CmmLine = "Delete From " & "T2パス" & " Where " & "識別ID" & " = " & SbID & " "     'Delete 文　SQL流
                ' Old paths and folders of this 識別 are removed first, so the inserts below replace
                ' the whole set rather than add to it.
                DB1Command = New OleDbCommand(CmmLine, DB1Connection)
                DB1Command.Connection = DB1Connection
                DB1Command.Transaction = Tx
                DB1Command.ExecuteNonQuery()
                'T3フォルダ　削除
                DB1Command2 = DB1Connection.CreateCommand()
                CmmLine = "Delete From " & "T3フォルダ" & " Where " & "識別ID" & " = " & SbID & " "     'Delete 文　SQL流
                DB1Command2 = New OleDbCommand(CmmLine, DB1Connection)
                DB1Command2.Connection = DB1Connection
                DB1Command2.Transaction = Tx
                DB1Command2.ExecuteNonQuery()
            Catch ex As Exception
                Tx.Rollback() 'ロールバック     〃    削除エラー
                ret = True
                MessageBox.Show("処理できませんでした。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                ' GoTo ExitRtn skips the later steps and the outer Catch, and goes straight to
                ' cleanup after the rollback.
                GoTo ExitRtn
            End Try
            'T3フォルダ処理サブ 登録処理 --------------------------------------------
            Try
                DB1Command = DB1Connection.CreateCommand()
                ' MAX is read inside the transaction, after the delete. If the deleted rows held
                ' the highest IDs, those IDs are given out again.
                DB1Command = New OleDbCommand("Select MAX(" & "フォルダID" & ") From " & "T3フォルダ", DB1Connection)
                DB1Command.Connection = DB1Connection
                DB1Command.Transaction = Tx
                ' An empty T3フォルダ gives a NULL maximum, read as empty text, so numbering starts at
                ' 1.
                wkd = DB1Command.ExecuteScalar.ToString
                If Trim(wkd) = "" Then
                    ImpNo = 1
                Else
                    ImpNo = CInt(wkd) + 1     'フォルダIDナンバーの処理
                End If
                ' j counts the folders inserted and indexes FdID and FlNm.
                j = 0
                ' [D1]ファイル情報入力の情報でロードする
                For Each wks As String In Ztxt2Fd
                    ' ボリュームシリアル番号の処理
                    VolSum = "Network"
                    ' DrvNｍ and DrvSn are parallel arrays. Drives are matched on the first letter
                    ' only, and only the path's letter is upper-cased, so DrvNｍ entries must start
                    ' with an upper-case letter. A path with no matching drive, such as a \\server
                    ' share, gets "Network".
                    For k = 0 To DrvNｍ.Length - 1
                        If Microsoft.VisualBasic.Left(wks, 1).ToUpper = Microsoft.VisualBasic.Left(DrvNｍ(k), 1) Then    'driv_nm()  'drive_Sn()
                            ' VolSum takes the serial from the same index of DrvSn as the matched
                            ' drive name.
                            VolSum = DrvSn(k)      ' ドライブシリアル
                            Exit For
                        End If
                    Next
                    ' 元データをコピーして１つ多い配列を作成する
                    ReDim Preserve FdID(j)
                    ReDim Preserve FlNm(j)
                    ' Folder IDs continue from MAX+1 in list order: MAX 10 and three folders give
                    ' 11, 12, 13. FlNm and FdID stay parallel for the name lookup below.
                    FdID(j) = ImpNo + j
                    ' The folder is stored in Zansyu form, without its first two characters.
                    FlNm(j) = Zansyu(wks)
                    ' Quote doubling is applied only to the SQL text. FlNm keeps the plain Zansyu
                    ' form, which is compared with DtTbl below.
                    NwFd = FixForSQL(FlNm(j))
                    ' The volume serial is stored as text, either a drive serial or Network. For
                    ' example, C:\Data with MAX 10 inserts フォルダID 11 with フォルダ \Data\.
                    wkSQL = "Insert Into " & "T3フォルダ" & " " & "(フォルダID,識別ID,ボリュームシリアル番号,フォルダ) " & "Values( " & FdID(j) & "," & SbID & ",'" & VolSum & "','" & NwFd & "' ) "
                    ' ―　登録
                    DB1Command2 = DB1Connection.CreateCommand()
                    DB1Command2 = New OleDbCommand(wkSQL, DB1Connection)
                    DB1Command2.Connection = DB1Connection
                    DB1Command2.Transaction = Tx
                    ' Each folder insert joins the transaction, so a failure part way rolls back
                    ' the folders already inserted.
                    DB1Command2.ExecuteNonQuery()

                    j = j + 1    'フォルダ数をカウント
                Next
            Catch ex As Exception
                Tx.Rollback() 'ロールバック     〃
                ' ret becomes True, so the caller sees an error even though the message box has
                ' already been shown.
                ret = True
                MessageBox.Show("T3フォルダ 登録処理できませんでした。" & vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                GoTo ExitRtn
            End Try

            'T2パス　登録処理 第1点目(IDNo取得)
            Try
                DB1Command = DB1Connection.CreateCommand()
                DB1Command = New OleDbCommand("Select MAX(" & "パスID" & ") From " & "T2パス", DB1Connection)
                DB1Command.Connection = DB1Connection
                DB1Command.Transaction = Tx
                ' Path numbering is independent of folder numbering and starts at MAX パスID + 1, or
                ' at 1 for an empty table.
                wkd = DB1Command.ExecuteScalar.ToString
                If Trim(wkd) = "" Then
                    ImpNo = 1
                Else
                    ImpNo = CInt(wkd) + 1     'パスIDナンバーの処理
                End If

                ' i offsets each new パスID from ImpNo.
                i = 0
                ' テーブルをサーチしパス(アイテム)に追加
                For Each DtRow In DtTbl.Rows
                    FcID = 0                          'フォルダIDの抽出
                    ' Column 9 must hold the folder in the same Zansyu form to match. With no
                    ' match FcID stays 0, which no inserted folder uses, since folder IDs start at
                    ' 1.
                    wkd = DtRow(9).ToString
                    ' The search is linear over the folder list for each path, and the first equal
                    ' name wins.
                    For j = 0 To FlNm.Length - 1
                        NwFf = FlNm(j)                'フォルダ名
                        If wkd = NwFf Then            'フォルダ名
                            FcID = FdID(j)
                            Exit For
                        End If
                    Next
                    ' DtTbl is expected in GetT2PassData's column layout, where column 9 is フォルダ
                    ' and column 10 is ファイルID. The ファイルID must convert with CInt.
                    wke = CInt(DtRow(10))　'　ファイルID

                    ' Path IDs continue from MAX+1 in DtTbl row order. 重複無視 is always written as
                    ' False.
                    CmmLine = "Insert Into T2パス (パスID,識別ID,フォルダID,ファイルID,重複無視) Values( " & ImpNo + i & "," & SbID & "," & FcID & "," & wke & ",False ) "
                    ' ―　登録
                    DB1Command2 = DB1Connection.CreateCommand()
                    ' With MAX パスID 100 and SbID 4, the rows become paths 101, 102 and so on, each
                    ' with 識別ID 4.
                    DB1Command2 = New OleDbCommand(CmmLine, DB1Connection)
                    DB1Command2.Connection = DB1Connection
                    DB1Command2.Transaction = Tx
                    DB1Command2.ExecuteNonQuery()
                    i = i + 1
                Next
            Catch ex As Exception
                Tx.Rollback() 'ロールバック     〃
                ' ret becomes True, and the rollback also undoes this call's deletes and folder
                ' inserts.
                ret = True
                MessageBox.Show("T2パス 登録処理できませんでした。" & vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                GoTo ExitRtn
            End Try
            ' Commit is reached only after the deletes and both insert loops have succeeded.
            Tx.Commit()
            DB1Connection.Close()
            Form1.BackupSW = True
        Catch ex As Exception
            ' This Catch also covers failing to open the connection or to begin the transaction.
            Tx.Rollback() 'ロールバック     〃
            ret = True
            MessageBox.Show("T2パス & T3フォルダ 登録処理できませんでした。" & vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        '　後処理
ExitRtn:
        ' ExitRtn is reached both after a commit and after an inner rollback, so cleanup runs once
        ' on every path.
        Erase FdID
        Erase FlNm
        DB1Connection.Close()
        If Not DB1Command2 Is Nothing Then
            DB1Command2.Dispose()
        End If
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not Tx Is Nothing Then
            Tx.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function

    ' 前段から　\\ 時　既存確認用　処理
    Public Function Zansyu(ByVal strS As String) As String
        ' Text shorter than 3 characters, including an empty string, gives an empty string.
        If strS = "" Or Len(strS) < 3 Then
            Return ""
        End If
        '   strS.length() 自動変更処理
        Dim RetsU As String = strS.Substring(strS.Length - 1, 1)   ' 使い方：　Right(wks, 1)
        Dim RetS As String
        If RetsU <> "\" Then
            RetS = strS + "\"
        Else
            RetS = strS
        End If
        ' 　\\用
        If Microsoft.VisualBasic.Left(RetS, 2) = "\\" Then
            ' A UNC path starting with \\ is kept whole, such as \\srv\share\.
            Return RetS
        Else
            ' Any other path loses its first two characters, so C:\Data becomes \Data\. The drive
            ' itself is kept apart, as the volume serial in PutPassData.
            Return Microsoft.VisualBasic.Right(RetS, Microsoft.VisualBasic.Len(RetS) - 2)
        End If
    End Function
#End Region

#Region "SQLコマンドの実行処理　※２件の処理 Delete　UpData"
    'T3フォルダ　未使用の場合(不要時)削除処理
    Public Function DbCmm3SQL(ByVal Str1SQL As String, ByVal Str2SQL As String, ByVal Str3SQL As String) As Boolean
        ' DbCmm3SQL runs three caller-built statements in order inside one transaction and returns
        ' True on error.
        Dim DB1Command As OleDbCommand
        Dim DB1Command2 As OleDbCommand
        Dim DB1Command3 As OleDbCommand
        '
        Dim DB1Connection As OleDbConnection
        Dim Tx As OleDbTransaction      'トランザクションオブジェクト
        ' ret stays True unless the commit is reached.
        Dim ret As Boolean = True

        Try
            '　DBから削除
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            ' If any of the three statements fails, the ones before it are rolled back too.
            Tx = DB1Connection.BeginTransaction() 'トランザクションの開始
            Try
                DB1Command = DB1Connection.CreateCommand()
                DB1Command = New OleDbCommand(Str1SQL, DB1Connection)
                DB1Command.Connection = DB1Connection
                DB1Command.Transaction = Tx
                ' Each command is tied to Tx before it runs. OLE DB refuses it otherwise while the
                ' transaction is open.
                DB1Command.ExecuteNonQuery()
                '
                DB1Command2 = DB1Connection.CreateCommand()
                DB1Command2 = New OleDbCommand(Str2SQL, DB1Connection)
                DB1Command2.Connection = DB1Connection
                DB1Command2.Transaction = Tx
                DB1Command2.ExecuteNonQuery()
                '
                DB1Command3 = DB1Connection.CreateCommand()
                DB1Command3 = New OleDbCommand(Str3SQL, DB1Connection)
                DB1Command3.Connection = DB1Connection
                DB1Command3.Transaction = Tx
                ' The third statement runs last, so it sees the changes made by the first two
                ' within the transaction.
                DB1Command3.ExecuteNonQuery()
                '
                Tx.Commit()
                DB1Connection.Close()
                ret = False
                Form1.BackupSW = True
            Catch ex As Exception
                ' Rollback leaves all three tables as they were.
                Tx.Rollback() 'ロールバック     〃
                MessageBox.Show("削除できませんでした。" + vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
                Err.Clear()
            End Try
        Catch ex As Exception
            ' Reached when the connection cannot open or the transaction cannot start.
            MessageBox.Show("削除できませんでした。" + vbCr & vbCr & ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Command2 Is Nothing Then
            DB1Command2.Dispose()
        End If
        If Not DB1Command3 Is Nothing Then
            DB1Command3.Dispose()
        End If
        If Not Tx Is Nothing Then
            Tx.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function
#End Region

#Region "T1識別名 マスタ値を抽出（コンボボックス）"
    ' 管理IDに属する識別名をテーブルに、識別IDを配列に格納
    '   DtTbl      : 識別名のテーブル
    '   SikibetuID : 識別IDの配列

    Public Function DbGetSikibetu(ByVal KaID As Integer, ByRef DtTbl As DataTable, ByRef SikibetuID() As Integer) As Boolean
        ' DbGetSikibetu lists the 識別 names of one 管理ID in 表示順 order in a one-column table, with
        ' their IDs in a parallel array.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        ' True means an error, as in the other methods of this class.
        Dim ret As Boolean = True
        Dim i As Integer, TeSU As Integer    'レコード数
        Dim DtRow As DataRow                 'データーテーブルの行
        Dim obj As Object                    '抽出項目

        ' 抽出するテーブル名
        Dim MstNm As String = "T1識別名"
        '
        Dim CmmLine As String           'SQL文字列
        Dim wkd As String               '識別名

        '                                     'テーブルに 項目名　レコードを作成する
        With DtTbl
            ' Columns.Add runs before the Try and throws if the table already has a 識別名 column, so
            ' pass a new DataTable.
            .Columns.Add("識別名", System.Type.GetType("System.String"))
        End With
        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            ' KaID is an integer, so it goes into the text unquoted, for example Where 管理ID = 3.
            CmmLine = "Select 識別ID,識別名 From T1識別名 Where 管理ID = " & KaID & " Order By 表示順"
            DB1Command = New OleDbCommand(CmmLine, DB1Connection)
            DB1DataReader = DB1Command.ExecuteReader()
            i = 0
            While DB1DataReader.Read()
                ' テーブルのレコード作成
                DtRow = DtTbl.NewRow
                'IDの処理　識別ID　
                TeSU = DB1DataReader.GetInt32(0)
                ' ReDim Preserve grows the array by one slot per row and keeps earlier IDs. Table
                ' row i and SikibetuID(i) are the same 識別. With no rows, the array is left as the
                ' caller passed it.
                ReDim Preserve SikibetuID(i)
                SikibetuID(i) = TeSU
                '　識別名の処理
                obj = DB1DataReader.GetValue(1)
                If obj Is DBNull.Value Then
                    ' A NULL name becomes an empty string so the row still lines up with its ID.
                    DtRow(0) = ""
                Else
                    wkd = obj.ToString
                    DtRow(0) = wkd
                End If
                DtTbl.Rows.Add(DtRow)    'データグリッドビューの行追加
                i = i + 1
            End While
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception   ' 処理でｴﾗｰが発生した場合
            MessageBox.Show(MstNm & " マスタの 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        '
        Return ret
    End Function


#End Region

#Region "List フォルダ一覧　抽出表示"
    ' フォルダ一覧　抽出表示　処理
    Public Function DbGetForda(ByVal ShikiID As Integer, ByRef ListBox2 As ListBox) As Boolean
        ' DbGetForda fills ListBox2 with the distinct volume serial and folder pairs used by one
        ' 識別's paths.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        Dim obj As Object
        ' ret becomes False only after the whole read succeeds.
        Dim ret As Boolean = True
        Dim i As Integer
        Dim CmmLine As String
        Dim wkd, wke As String

        ' The list is cleared first, so a failed read leaves it empty.
        ListBox2.Items.Clear()
        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            'フォルダの抽出（識別IDで１点抽出）
            CmmLine = "Select Distinct  T3フォルダ.ボリュームシリアル番号 , T3フォルダ.フォルダ  From ( Select * From  T2パス Where 識別ID = " & ShikiID & " Order By パスID ) As T1抽出 " &
                    "Left Join T3フォルダ On T1抽出.フォルダID = T3フォルダ.フォルダID "
            '
            DB1Command = New OleDbCommand(CmmLine, DB1Connection)
            ' The inner query picks this 識別's paths, and the Left Join adds each path's serial and
            ' folder. Distinct keeps one row per pair, so a folder holding many files is listed
            ' once.
            DB1DataReader = DB1Command.ExecuteReader()
            i = 0
            While DB1DataReader.Read()
                obj = DB1DataReader.GetValue(0)
                If obj Is DBNull.Value Then
                    ' A NULL serial becomes 12 spaces, so the folder text still starts at the same
                    ' column.
                    wkd = Space(12)
                Else
                    wkd = obj.ToString
                    ' The serial is padded or cut to 12 characters so the folder text always
                    ' starts at column 12. For example, "ABCD-1234" gets 3 spaces.
                    wkd = wkd & Space(12)
                    wkd = Microsoft.VisualBasic.Left(wkd, 12)
                End If
                obj = DB1DataReader.GetValue(1)
                ' Paths whose folder comes back NULL are not listed. This includes paths with
                ' フォルダID 0, which has no T3フォルダ row.
                If obj Is DBNull.Value Then
                Else
                    ' Each item is the 12-character serial column followed directly by the folder,
                    ' such as "ABCD-1234   \Data\".
                    wke = obj.ToString
                    ListBox2.Items.Add(wkd & wke)
                    i = i + 1
                End If
            End While
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception   ' 処理でｴﾗｰが発生した場合
            MessageBox.Show(" マスタの 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        '   後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()
        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function
#End Region

#Region "抽出 & テーブル作成　Getファイル一覧 T2パス & T3フォルダ & T4ファイル名 の結合(Join)　情報抽出　処理"
    '   　機能：　T2パス & T3フォルダ & T4ファイル名 の結合(Join)　情報抽出　処理
    '       識別ID だけをキーに 全てのパスを抽出
    Public Function GetT2PassData(ByVal SbID As Integer, ByRef DtTbl As DataTable, ByRef TblRcSu As Integer) As Boolean
        ' GetT2PassData builds the file list of one 識別 by joining its paths to file details and
        ' folders. Its column layout is the one PutPassData reads back.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        ' True means an error, and TblRcSu is left unset in that case.
        Dim ret As Boolean = True
        Dim i As Integer, fg As Integer  'レコード数
        Dim wkSIZ As Decimal
        Dim wkDATE As Date
        Dim DtRow As DataRow   'データーテーブルの行
        Dim obj As Object

        Dim CmmLine As String = ""

        '                                     'テーブルに 項目名　レコードを作成する
        With DtTbl
            ' Columns.Add runs before the Try, so the caller must pass a table without these
            ' columns.
            .Columns.Add("No", System.Type.GetType("System.Int32"))  ' ｼｽﾃﾑ内管理
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))
            .Columns.Add("サイズ", System.Type.GetType("System.Decimal"))
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))
            .Columns.Add("CRC32", System.Type.GetType("System.String"))
            .Columns.Add("MD5", System.Type.GetType("System.String"))
            .Columns.Add("SHA-1", System.Type.GetType("System.String"))
            ' Column 8 is the volume serial and column 9 the folder, the same Zansyu form that
            ' PutPassData compares against.
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))
            .Columns.Add("ファイルID", System.Type.GetType("System.Int32"))
        End With
        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            '
            CmmLine = "Select Distinct " &
                      " T4ファイル名.ファイル名 , " &
                      "T4ファイル名.サイズ , " &
                      "T4ファイル名.FL更新日時 , " &
                      "T4ファイル名.CRC32 , " &
                      "T4ファイル名.MD5 , " &
                      "T4ファイル名.SHA1 , " &
                      "T3フォルダ.ボリュームシリアル番号 , " &
                      "T3フォルダ.フォルダ , " &
                      "T4ファイル名.ファイルID " &
                      " From ( Select * From ( Select * From " &
                      " T2パス Where 識別ID = " & SbID & " Order By パスID ) As     T2抽出 " &
                      "Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 " &
                      "Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "

            ' The query starts from this 識別's T2パス rows and Left Joins T4ファイル名, then T3フォルダ.
            ' Distinct drops rows identical in every selected column, such as one file linked
            ' twice to the same folder.
            DB1Command = New OleDbCommand(CmmLine, DB1Connection)
            DB1DataReader = DB1Command.ExecuteReader()
            i = 0
            While DB1DataReader.Read()
                ' テーブルのレコード作成
                DtRow = DtTbl.NewRow
                ' No is 0-based here, while GetPassF1Data and GetPassGfData start at 1.
                DtRow(0) = i  'データグリッドビューの行Noを追加
                'IDの処理 　ファイル名
                obj = DB1DataReader.GetValue(0)
                ' A row with a NULL file name has no matching T4ファイル名 row. It is skipped without
                ' adding a table row or counting it.
                If obj Is DBNull.Value Then
                Else
                    DtRow(1) = obj.ToString
                    ' サイズ and FL更新日時 are read without a NULL check, so every file row must have
                    ' both.
                    wkSIZ = DB1DataReader.GetDecimal(1)
                    ' Two size columns are kept: the Decimal for sorting and a text form with
                    ' separators. For example, 1234567 shows as 1,234,567 and 0 shows as 0.
                    DtRow(2) = wkSIZ
                    'サイズ表示
                    DtRow(3) = Format(wkSIZ, "###,###,###,##0")
                    wkDATE = DB1DataReader.GetDateTime(2)
                    ' "G" is the current culture's short date plus long time.
                    DtRow(4) = wkDATE.ToString("G")
                    obj = DB1DataReader.GetValue(3)
                    If obj Is DBNull.Value Then
                        DtRow(5) = ""
                    Else
                        DtRow(5) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(4)
                    If obj Is DBNull.Value Then
                        DtRow(6) = ""
                    Else
                        DtRow(6) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(5)
                    If obj Is DBNull.Value Then
                        DtRow(7) = ""
                    Else
                        DtRow(7) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(6)
                    If obj Is DBNull.Value Then
                        DtRow(8) = ""
                    Else
                        DtRow(8) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(7)
                    If obj Is DBNull.Value Then
                        DtRow(9) = ""
                    Else
                        DtRow(9) = obj.ToString
                    End If
                    ' ファイルID comes from the matched T4ファイル名 row, so it is not NULL here.
                    fg = DB1DataReader.GetInt32(8)
                    DtRow(10) = fg
                    DtTbl.Rows.Add(DtRow)    'データグリッドビューの行追加
                    i = i + 1
                    ' DoEvents lets the form repaint between rows, and other handlers can run
                    ' before the next Read.
                    Application.DoEvents()
                End If
            End While
            ' TblRcSu counts only the rows added, not the rows skipped for a missing file.
            TblRcSu = i
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception
            MessageBox.Show(" T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()

        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function

    '   機能：　T1識別名 & T2パス & T3フォルダ & T4ファイル名 の結合(Join)　情報抽出　処理
    '       管理ID をキーに 全てのパスを抽出
    Public Function GetPassF1Data(ByVal KaID As Integer, ByRef DtTbl As DataTable, ByRef TblRcSu As Integer) As Boolean
        ' GetPassF1Data lists every file path of every 識別 under one 管理ID, with the 識別 name and 別名
        ' added to the GetT2PassData columns.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        ' True means an error, and TblRcSu is left unset in that case.
        Dim ret As Boolean = True
        Dim i As Integer, fg As Integer  'レコード数
        Dim cmmLine As String
        Dim wkd As String
        Dim wkSIZ As Decimal
        Dim wkDATE As Date
        Dim DtRow As DataRow   'データーテーブルの行
        Dim obj As Object

        '                                     'テーブルに 項目名　レコードを作成する
        With DtTbl
            .Columns.Add("No", System.Type.GetType("System.Int32"))  ' ｼｽﾃﾑ内管理
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))
            ' 別名 is shown in column 2 and copied to 別名ソート用 in column 13.
            .Columns.Add("別名", System.Type.GetType("System.String"))
            .Columns.Add("サイズ", System.Type.GetType("System.Decimal"))
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))
            .Columns.Add("CRC32", System.Type.GetType("System.String"))
            .Columns.Add("MD5", System.Type.GetType("System.String"))
            .Columns.Add("SHA-1", System.Type.GetType("System.String"))
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))
            .Columns.Add("ファイルID", System.Type.GetType("System.Int32"))
            .Columns.Add("識別ID", System.Type.GetType("System.Int32"))
            .Columns.Add("別名ソート用", System.Type.GetType("System.String"))
            .Columns.Add("識別名", System.Type.GetType("System.String"))
        End With
        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            ' The query starts from the 識別 rows of this 管理ID and Left Joins T2パス, T4ファイル名 and
            ' T3フォルダ in turn. A 識別 with no paths gives one row with a NULL file name, which is
            ' skipped below.
            cmmLine = "Select Distinct " &
                      " T4ファイル名.ファイル名 , " &
                      "T4ファイル名.サイズ , " &
                      "T4ファイル名.FL更新日時 , " &
                      "T4ファイル名.CRC32 , " &
                      "T4ファイル名.MD5 , " &
                      "T4ファイル名.SHA1 , " &
                      "T3フォルダ.ボリュームシリアル番号 , " &
                      "T3フォルダ.フォルダ , " &
                      "T4ファイル名.ファイルID , " &
                      "T4ファイル名.別名 , " &
                      "T2パス.識別ID , " &
                      "T1識別名.識別名 " &
                      " From ( Select * From ( Select * From ( " &
                      "Select 識別ID,識別名 From " &
                      " T1識別名 Where 管理ID = " & KaID & " ) As T1抽出 Left Join T2パス       On T1抽出.識別ID     = T2パス.識別ID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "

            DB1Command = New OleDbCommand(cmmLine, DB1Connection)
            DB1DataReader = DB1Command.ExecuteReader()
            i = 0
            wkd = ""
            While DB1DataReader.Read()
                ' テーブルのレコード作成
                DtRow = DtTbl.NewRow
                DtRow(0) = i + 1  'データグリッドビューの行Noを追加  0ベースを１からに変える
                'IDの処理 　ファイル名
                obj = DB1DataReader.GetValue(0)
                ' Rows without a file name add nothing, so No and TblRcSu count only real files.
                If obj Is DBNull.Value Then
                Else
                    DtRow(1) = obj.ToString
                    ' Column 9 of the query is 別名, which is read before the size and date columns.
                    obj = DB1DataReader.GetValue(9)　'別名
                    If obj Is DBNull.Value Then
                        DtRow(2) = ""
                        DtRow(13) = ""
                    Else
                        DtRow(2) = obj.ToString
                        DtRow(13) = obj.ToString
                    End If
                    wkSIZ = DB1DataReader.GetDecimal(1)
                    DtRow(3) = wkSIZ
                    'サイズ表示
                    DtRow(4) = Format(wkSIZ, "###,###,###,##0")
                    wkDATE = DB1DataReader.GetDateTime(2)
                    DtRow(5) = wkDATE.ToString("G")
                    obj = DB1DataReader.GetValue(3)
                    If obj Is DBNull.Value Then
                        DtRow(6) = ""
                    Else
                        DtRow(6) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(4)
                    If obj Is DBNull.Value Then
                        DtRow(7) = ""
                    Else
                        DtRow(7) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(5)
                    If obj Is DBNull.Value Then
                        DtRow(8) = ""
                    Else
                        DtRow(8) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(6)
                    If obj Is DBNull.Value Then
                        DtRow(9) = ""
                    Else
                        DtRow(9) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(7)
                    If obj Is DBNull.Value Then
                        DtRow(10) = ""
                    Else
                        DtRow(10) = obj.ToString
                    End If
                    fg = DB1DataReader.GetInt32(8)
                    DtRow(11) = fg
                    ' 識別ID comes from T2パス, which matched for any row that has a file name, so it
                    ' is not NULL here.
                    fg = DB1DataReader.GetInt32(10)
                    DtRow(12) = fg
                    obj = DB1DataReader.GetValue(11)　'識別名
                    If obj Is DBNull.Value Then
                        DtRow(14) = ""
                    Else
                        DtRow(14) = obj.ToString
                    End If
                    DtTbl.Rows.Add(DtRow)    'データグリッドビューの行追加
                    i = i + 1
                    Application.DoEvents()
                End If
            End While
            ' TblRcSu equals the last No written, since No starts at 1.
            TblRcSu = i
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception
            MessageBox.Show("T1識別名 & T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()

        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
        Return ret
    End Function


    '   機能：　T1識別名 & T2パス & T3フォルダ & T4ファイル名 の結合(Join)　情報抽出　処理
    '       Sw で並び順を指定 ("":指定なし "FH","H":SHA1順 "F":ファイル名順)
    '   管理ID をキーに 全てのパスを抽出
    Public Function GetPassGfData(ByVal Sw As String, ByVal KaID As Integer, ByRef DtTbl As DataTable, ByRef TblRcSu As Integer) As Boolean
        ' GetPassGfData extends GetPassF1Data with パスID and 重複無視 and lets Sw choose a grouped and
        ' sorted form of the query.
        Dim DB1Command As OleDbCommand
        Dim DB1Connection As OleDbConnection
        Dim DB1DataReader As OleDbDataReader
        ' ret stays True for an unknown Sw as well as for a database error.
        Dim ret As Boolean = True
        Dim i As Integer, fg As Integer  'レコード数
        Dim cmmLine, wktSQL As String
        Dim wkd, wkd2, wkSQL As String     '
        Dim wkb As Boolean
        Dim wkSIZ As Decimal
        Dim wkDATE As Date
        Dim DtRow As DataRow   'データーテーブルの行
        Dim obj As Object

        wkd = ""
        wkd2 = ""
        wkSQL = ""
        wktSQL = ""
        '                                     'テーブルに 項目名　レコードを作成する
        With DtTbl
            .Columns.Add("No", System.Type.GetType("System.Int32"))  ' ｼｽﾃﾑ内管理
            ' 非表示 is a Boolean column filled from T2パス.重複無視.
            .Columns.Add("非表示", System.Type.GetType("System.Boolean"))  ' ｼｽﾃﾑ内管理
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))
            .Columns.Add("別名", System.Type.GetType("System.String"))
            .Columns.Add("サイズ", System.Type.GetType("System.Decimal"))
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))
            .Columns.Add("CRC32", System.Type.GetType("System.String"))
            .Columns.Add("MD5", System.Type.GetType("System.String"))
            .Columns.Add("SHA-1", System.Type.GetType("System.String"))
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))
            .Columns.Add("ファイルID", System.Type.GetType("System.Int32"))
            .Columns.Add("識別ID", System.Type.GetType("System.Int32"))
            .Columns.Add("別名ソート用", System.Type.GetType("System.String"))
            .Columns.Add("識別名", System.Type.GetType("System.String"))
            ' パスID is the last column, 16.
            .Columns.Add("パスID", System.Type.GetType("System.Int32"))
        End With
        Try
            DB1Connection = New OleDb.OleDbConnection(StrSetuzoku)
            DB1Connection.Open()
            ' This is the GetPassF1Data join with パスID and 重複無視 added as query columns 12 and 13.
            cmmLine = "Select Distinct " &
                      " T4ファイル名.ファイル名 , " &
                      "T4ファイル名.サイズ , " &
                      "T4ファイル名.FL更新日時 , " &
                      "T4ファイル名.CRC32 , " &
                      "T4ファイル名.MD5 , " &
                      "T4ファイル名.SHA1 , " &
                      "T3フォルダ.ボリュームシリアル番号 , " &
                      "T3フォルダ.フォルダ , " &
                      "T4ファイル名.ファイルID , " &
                      "T4ファイル名.別名 , " &
                      "T2パス.識別ID , " &
                      "T1識別名.識別名 , " &
        "T2パス.パスID , " &
        "T2パス.重複無視 " &
      " From ( Select * From ( Select * From ( " &
      "Select 識別ID,識別名 From " &
      " T1識別名 Where 管理ID = " & KaID & " ) As T1抽出 Left Join T2パス       On T1抽出.識別ID     = T2パス.識別ID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "

            ' Sw chooses the final SQL. Empty runs the join as it is. FH, H and F wrap it in a
            ' Group By over every selected column and add an Order By. Any other value jumps to
            ' Exit_Rtn with no rows added and returns True.
            Select Case Sw
                Case ""
                    ' 　初期値は　なにもしない
                    wkSQL = cmmLine
                ' FH sorts by SHA1, then file name, serial and folder. Identical files end up next
                ' to each other.
                Case "FH"
                    'Order By SHA1, ファイル名, ボリューム順 (スピードアップの為)
                    wkSQL = "Select " &
      " T4抽出.ファイル名 , " &
      "T4抽出.サイズ , " &
      "T4抽出.FL更新日時 , " &
      "T4抽出.CRC32 , " &
      "T4抽出.MD5 , " &
      "T4抽出.SHA1 , " &
      "T4抽出.ボリュームシリアル番号 , " &
      "T4抽出.フォルダ , " &
      "T4抽出.ファイルID , " &
      "T4抽出.別名 , " &
      "T4抽出.識別ID , " &
      "T4抽出.識別名 , " &
      "T4抽出.パスID , " &
      "T4抽出.重複無視 From " &
       " ( " & cmmLine & " ) As T4抽出 Group By  T4抽出.ファイル名 , " &
       "T4抽出.SHA1 , " &
       "T4抽出.サイズ , " &
       "T4抽出.FL更新日時 , " &
       "T4抽出.CRC32 , " &
       "T4抽出.MD5 , " &
       "T4抽出.ボリュームシリアル番号 , " &
       "T4抽出.フォルダ , " &
       "T4抽出.ファイルID , " &
       "T4抽出.別名 , " &
       "T4抽出.識別ID , " &
       "T4抽出.識別名 , " &
       "T4抽出.パスID , " &
       "T4抽出.重複無視 " &
       " Order By T4抽出.SHA1, T4抽出.ファイル名, T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                ' H gives the same order as FH. Only the Group By column list starts with SHA1
                ' instead of the file name.
                Case "H"
                    '  Order By  SHA1, ファイル名, ボリューム順, フォルダ　　(スピードアップの為)
                    wkSQL = "Select " &
      " T4抽出.ファイル名 , " &
      "T4抽出.サイズ , " &
      "T4抽出.FL更新日時 , " &
      "T4抽出.CRC32 , " &
      "T4抽出.MD5 , " &
      "T4抽出.SHA1 , " &
      "T4抽出.ボリュームシリアル番号 , " &
      "T4抽出.フォルダ , " &
      "T4抽出.ファイルID , " &
      "T4抽出.別名 , " &
      "T4抽出.識別ID , " &
      "T4抽出.識別名 , " &
      "T4抽出.パスID , " &
      "T4抽出.重複無視 From " &
       " ( " & cmmLine & " ) As T4抽出 Group By  T4抽出.SHA1 ," &
       " T4抽出.ファイル名 , " &
       "T4抽出.サイズ , " &
       "T4抽出.FL更新日時 , " &
       "T4抽出.CRC32 , " &
       "T4抽出.MD5 , " &
       "T4抽出.ボリュームシリアル番号 , " &
       "T4抽出.フォルダ , " &
       "T4抽出.ファイルID , " &
       "T4抽出.別名 , " &
       "T4抽出.識別ID , " &
       "T4抽出.識別名 , " &
       "T4抽出.パスID , " &
       "T4抽出.重複無視 " &
       " Order By T4抽出.SHA1, T4抽出.ファイル名, T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                ' F sorts by file name first, then by SHA1, serial and folder.
                Case "F"
                    '   Order By ファイル名
                    wkSQL = "Select " &
      " T4抽出.ファイル名 , " &
      "T4抽出.サイズ , " &
      "T4抽出.FL更新日時 , " &
      "T4抽出.CRC32 , " &
      "T4抽出.MD5 , " &
      "T4抽出.SHA1 , " &
      "T4抽出.ボリュームシリアル番号 , " &
      "T4抽出.フォルダ , " &
      "T4抽出.ファイルID , " &
      "T4抽出.別名 , " &
      "T4抽出.識別ID , " &
      "T4抽出.識別名 , " &
      "T4抽出.パスID , " &
      "T4抽出.重複無視 From " &
       " ( " & cmmLine & " ) As T4抽出 Group By  T4抽出.ファイル名 , " &
       "T4抽出.SHA1 , " &
       "T4抽出.サイズ , " &
       "T4抽出.FL更新日時 , " &
       "T4抽出.CRC32 , " &
       "T4抽出.MD5 , " &
       "T4抽出.ボリュームシリアル番号 , " &
       "T4抽出.フォルダ , " &
       "T4抽出.ファイルID , " &
       "T4抽出.別名 , " &
       "T4抽出.識別ID , " &
       "T4抽出.識別名 , " &
       "T4抽出.パスID , " &
       "T4抽出.重複無視 " &
       " Order By T4抽出.ファイル名, T4抽出.SHA1, T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                Case Else
                    ' The jump skips the query and the cleanup, so the caller gets True and an
                    ' empty table with the columns already added.
                    GoTo Exit_Rtn
            End Select
            ' All branches keep the same column order, so the positional reads below work for
            ' every Sw.
            DB1Command = New OleDbCommand(wkSQL, DB1Connection)
            DB1DataReader = DB1Command.ExecuteReader()
            i = 0
            wkd = ""
            While DB1DataReader.Read()
                ' テーブルのレコード作成
                DtRow = DtTbl.NewRow
                DtRow(0) = i + 1  'データグリッドビューの行Noを追加  0ベースを１からに変える
                obj = DB1DataReader.GetValue(0)
                If obj Is DBNull.Value Then
                Else
                    ' 非表示 holds T2パス.重複無視, which PutPassData writes as False. It is read only with a
                    ' file name, since a 識別 with no paths gives NULL for both.
                    wkb = DB1DataReader.GetBoolean(13)　'　非表示
                    ' The flag is stored as read. In a fresh load from PutPassData it is False.
                    DtRow(1) = wkb
                    DtRow(2) = obj.ToString
                    obj = DB1DataReader.GetValue(9)　'別名
                    If obj Is DBNull.Value Then
                        DtRow(3) = ""
                        DtRow(14) = ""
                    Else
                        DtRow(3) = obj.ToString
                        DtRow(14) = obj.ToString
                    End If
                    wkSIZ = DB1DataReader.GetDecimal(1)
                    DtRow(4) = wkSIZ
                    'サイズ表示
                    DtRow(5) = Format(wkSIZ, "###,###,###,##0")
                    ' FL更新日時 must not be NULL for a row that has a file name.
                    wkDATE = DB1DataReader.GetDateTime(2)
                    DtRow(6) = wkDATE.ToString("G")
                    obj = DB1DataReader.GetValue(3)
                    If obj Is DBNull.Value Then
                        DtRow(7) = ""
                    Else
                        DtRow(7) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(4)
                    If obj Is DBNull.Value Then
                        DtRow(8) = ""
                    Else
                        DtRow(8) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(5)
                    If obj Is DBNull.Value Then
                        DtRow(9) = ""
                    Else
                        DtRow(9) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(6)
                    If obj Is DBNull.Value Then
                        DtRow(10) = ""
                    Else
                        DtRow(10) = obj.ToString
                    End If
                    obj = DB1DataReader.GetValue(7)
                    If obj Is DBNull.Value Then
                        DtRow(11) = ""
                    Else
                        DtRow(11) = obj.ToString
                    End If
                    fg = DB1DataReader.GetInt32(8)
                    DtRow(12) = fg
                    fg = DB1DataReader.GetInt32(10)
                    DtRow(13) = fg
                    obj = DB1DataReader.GetValue(11)　'識別名
                    If obj Is DBNull.Value Then
                        DtRow(15) = ""
                    Else
                        DtRow(15) = obj.ToString
                    End If
                    ' パスID comes from T2パス and is present for any row with a file name.
                    fg = DB1DataReader.GetInt32(12)
                    DtRow(16) = fg
                    DtTbl.Rows.Add(DtRow)    'データグリッドビューの行追加
                    i = i + 1
                    Application.DoEvents()
                End If
            End While
            ' TblRcSu equals the last No written.
            TblRcSu = i
            DB1DataReader.Close()
            DB1Connection.Close()
            ret = False
        Catch ex As Exception
            MessageBox.Show("T1識別名 & T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" + vbCr + vbCr + ex.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        ' 後処理
        If Not DB1DataReader Is Nothing Then
            DB1DataReader.Close()
        End If
        DB1Connection.Close()

        If Not DB1Command Is Nothing Then
            DB1Command.Dispose()
        End If
        If Not DB1Connection Is Nothing Then
            DB1Connection.Dispose()
        End If
' Both normal completion and the unknown-Sw jump arrive here.
Exit_Rtn:
        Return ret

    End Function

#End Region

#Region " IDisposable Support "

    ''' <summary>
    ''' disposedValue is set once Dispose runs. Only Dispose(Boolean) reads it.
    ''' </summary>
    Private disposedValue As Boolean

    ''' <summary>
    ''' The class holds no open resources between calls. Each method opens and disposes its own
    ''' connection, except GetT4, which uses the caller's. Dispose only sets the flag.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposedValue = False Then

        End If
        ' The flag is set on every call, so repeated Dispose calls do nothing more.
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Dispose(True) runs first, then SuppressFinalize, as in the standard IDisposable pattern.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
