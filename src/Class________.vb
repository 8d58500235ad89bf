' Collects file paths from a set of folders and turns them into DataTable rows, for a Windows
' Forms caller that supplies a progress bar and a status label. CyuSyori gathers the folders,
' recursing through GetZnSubfolders when asked, then removes duplicates with FdaCyoufuku, lists
' each folder's files, filters them, and returns names and full paths as CRLF-separated text.
' DtTbl1Set fills a table with the size and last-write time of each file. DtTbl2Set also adds
' CRC32, MD5 and SHA-1 values, reusing values held in a database through ClaDbSubs and computing
' them when they are absent. Each long-running method returns False on completion and True when it
' stops early, and all of them watch the shared CyudanSW flag.
Imports System.Data.OleDb
Imports System.Windows.Forms.ToolStripProgressBar
Imports System.Windows.Forms.ToolStripStatusLabel
Imports System.Windows.Forms.SaveFileDialog
Imports System.Windows.Forms.OpenFileDialog
Public Class Classファイル名の抽出
    Implements IDisposable
    ''' <summary>
    ''' Supplies the connection string StrSetuzoku and the GetT4, PutT4, EdtT4 and Zansyu calls used
    ''' by DtTbl2Set.
    ''' </summary>
    Private ClaDbSubs As New Class共通＿DB
    ''' <summary>
    ''' Set only by Cyudan and never cleared here, so after one cancel every later run on this
    ''' instance also stops at its first check. The loops test it right after Application.DoEvents,
    ''' so a UI handler that calls Cyudan during those pumps is seen at the next check.
    ''' </summary>
    Private CyudanSW As Boolean
    Public Sub Cyudan()
        CyudanSW = True                 '中断
    End Sub
    ''' <summary>
    ''' TxtFL holds the starting folders. Ztxt2Fd is refilled with the deduplicated folder list,
    ''' which the caller sees because only the reference is passed by value. Kept files are appended
    ''' to fname (names) and Pasfnm (full paths), after any text the builders already hold, with
    ''' line k of one matching line k of the other. It returns True on cancel, on any progress-bar
    ''' failure, or when the user answers No in an error dialog.
    ''' </summary>
    Public Function CyuSyori(ByVal PBar1 As System.Windows.Forms.ToolStripProgressBar, ByVal SLabel1 As System.Windows.Forms.ToolStripStatusLabel, ByVal TxtFL() As String _
    , ByVal BooSUBDR As Boolean, ByVal BooKAKUSHI As Boolean, ByRef fname As System.Text.StringBuilder, ByRef Pasfnm As System.Text.StringBuilder _
    , ByVal Ztxt2Fd As ArrayList) As Boolean
        '////////////////////////////////////////////////
        Dim ErrSTP As Boolean = False   'Error Stop
        '////////////////////////////////////////////////
        Try
            ' Every failure touching the progress bar in this class is treated as fatal and ends
            ' the run through ErrFin.
            PBar1.Visible = False
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        SLabel1.Text = "指定フォルダ確認中・・・"
        Application.DoEvents()
        '////////////////////////////////////////////////
        Dim IX As Integer               '一般用
        Dim IY As Integer               'ファイル属性チェック用
        Dim IndX As Integer             '一般用
        Dim T As Boolean
        Dim TDlg As DialogResult

        Dim SyukeiInt As Integer
        Dim Spta As String
        Dim Spt As String
        Dim SloopF As String
        Dim FrTxt As New ArrayList
        Dim FlNm As String
        Dim Spf As String
        Dim fltemp(-1) As String
        Dim fltemp2 As New ArrayList
        Dim ErrStpSW As Boolean = False   'Error Stop
        Dim fattr As System.IO.FileAttributes
        SyukeiInt = 0
        If BooSUBDR Then
            'サブフォルダも 含むとき
            For IX = 0 To TxtFL.Length - 1
                Spt = TxtFL(IX)
                Spta = Spt
                ' GetZnSubfolders is given the folder with a trailing backslash, while FrTxt keeps
                ' the root as typed; FdaCyoufuku adds the backslash to it later.
                If Spta.Substring(Spta.Length - 1, 1) <> "\" Then Spta = Spta & "\"
                FrTxt.Add(Spt)
                Dim SubFoltemp2 As New ArrayList
                ErrStpSW = False
                ' ErrStpSW comes back True only when the user answers No to a subfolder error
                ' dialog. A cancel inside the recursion only returns early with a partial list,
                ' and is noticed at the next CyudanSW check, which runs only on every 128th folder
                ' or file below.
                GetZnSubfolders(Spta, BooKAKUSHI, SubFoltemp2, ErrStpSW)
                If ErrStpSW Then GoTo ErrFin
                FrTxt.AddRange(SubFoltemp2)
                SubFoltemp2.Clear()
            Next
        Else
            'サブフォルダも 含めないとき
            FrTxt = New ArrayList(TxtFL)
        End If
        '///////////////////////
        SLabel1.Text = "ファイル名 抽出中・・・"
        Application.DoEvents()
        ' Example: {"C:\a", "c:\A\", "D:\b"} becomes {"C:\a\", "D:\b\"}, keeping the first
        ' spelling of the duplicate.
        FdaCyoufuku(FrTxt, Ztxt2Fd)
        FrTxt.Clear()
        Try
            PBar1.Visible = True
            PBar1.Maximum = Ztxt2Fd.Count
            PBar1.Value = 0
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        IY = 0
        For Each Spta In Ztxt2Fd
            IY = IY + 1
            ' Progress and the cancel check run only on every 128th folder, which keeps DoEvents
            ' calls rare; the final bar value is set after the loop.
            If IY Mod 128 = 0 Then
                Try
                    PBar1.Value = IY
                Catch ex As Exception
                    Err.Clear()
                    GoTo ErrFin
                End Try

                Application.DoEvents()
                If CyudanSW Then GoTo ErrFin
            End If

            SloopF = "*"
            Dim fnames() As String
            Dim Fnames2(-1) As String
            Dim fnames3 As ArrayList
            Try
                ' The pattern "*" lists every file directly inside the folder without descending,
                ' since subfolders were already expanded into Ztxt2Fd.
                fnames = System.IO.Directory.GetFiles(Spta, SloopF)
                fnames3 = New ArrayList(fnames)
                fltemp2.AddRange(fnames3)
                fnames3.Clear()
            Catch ex As Exception
                ' Error number 5 is cleared and the folder skipped without a message. Any other
                ' failure asks whether to go on, with No as the default button.
                If Err.Number = 5 Then
                    Err.Clear()
                Else
                    Spf = Spta & vbCr & vbCr & " (フォルダ)からのファイル名 抽出時にエラーが発生しました。" & vbCr
                    Spf = Spf & "エラー番号 = " & Err.Number & vbCr
                    Spf = Spf & "エラーメッセージ = " & Err.Description & vbCr
                    Spf = Spf & "処理を続行しますか？"
                    TDlg = MessageBox.Show(Spf, "エラーが発生しました処理を続行しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                        MessageBoxDefaultButton.Button2)
                    Err.Clear()
                    If TDlg = DialogResult.No Then GoTo ErrFin
                    Application.DoEvents()
                End If
            End Try
        Next
        Try
            PBar1.Value = Ztxt2Fd.Count
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        '/////////////////////////////
        ' Finding no files at all still ends as a normal completion returning False with nothing
        ' appended. Only the case where every file is filtered out returns True.
        If fltemp2.Count = 0 Then
            MessageBox.Show("抽出ファイルが有りませんでした。", "ファイル名の抽出", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Try
                PBar1.Visible = True
                PBar1.Maximum = fltemp2.Count
                PBar1.Value = 0
            Catch ex As Exception
                Err.Clear()
                GoTo ErrFin
            End Try
            SLabel1.Text = "抽出されたファイル名の属性を確認中・・・　"
            Application.DoEvents()
            IY = 0
            IndX = 0
            For Each Spta In fltemp2
                IndX = IndX + 1
                If IndX Mod 128 = 0 Then
                    Try
                        PBar1.Value = IndX
                    Catch ex As Exception
                        Err.Clear()
                        GoTo ErrFin
                    End Try

                    Application.DoEvents()
                    If CyudanSW Then GoTo ErrFin
                End If
                '/////////////////
                T = True
                Try
                    ' A file is kept only if it is neither Hidden nor System. When its attributes
                    ' cannot be read, the user may still continue, but that file is dropped.
                    fattr = System.IO.File.GetAttributes(Spta)
                    If (fattr And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden Then T = False          '非表示ファイルであるか？
                    If (fattr And System.IO.FileAttributes.System) = System.IO.FileAttributes.System Then T = False          'システムファイル
                Catch ex As Exception
                    Spf = Spta & vbCr & vbCr & " (ファイル)の属性 取得時にエラーが発生しました。" & vbCr
                    Spf = Spf & "エラー番号 = " & Err.Number & vbCr
                    Spf = Spf & "エラーメッセージ = " & Err.Description & vbCr
                    Spf = Spf & "処理を続行しますか？"
                    TDlg = MessageBox.Show(Spf, "エラーが発生しました処理を続行しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                        MessageBoxDefaultButton.Button2)
                    Err.Clear()
                    If TDlg = DialogResult.No Then GoTo ErrFin
                    Application.DoEvents()
                    T = False
                End Try
                '////////////////////////////////////////////////////////
                If Microsoft.VisualBasic.Right(Spta, 4) = ".lnk" Then T = False
                If T Then
                    Pasfnm.Append(Spta & vbCrLf)
                    FlNm = System.IO.Path.GetFileName(Spta)
                    fname.Append(FlNm & vbCrLf)
                    ' IY, reused after counting folders above, now counts kept files and decides
                    ' the "none matched" message below.
                    IY = IY + 1
                End If
            Next

            Try
                PBar1.Value = fltemp2.Count
            Catch ex As Exception
                Err.Clear()
                GoTo ErrFin
            End Try
            Application.DoEvents()
            If IY = 0 Then
                MessageBox.Show("該当するファイルが有りませんでした。", "ファイル名の抽出", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo ErrFin
            End If
            ' Removes only the final CRLF, so the text has no trailing empty line. Each kept line
            ' is at least one character plus CRLF, so the length test holds whenever a file was
            ' kept.
            If fname.Length > 2 Then fname.Remove(fname.Length - 2, 2)
            If Pasfnm.Length > 2 Then Pasfnm.Remove(Pasfnm.Length - 2, 2)
        End If

        fltemp2.Clear()

        Try
            PBar1.Visible = False
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        SLabel1.Text = ""
        Application.DoEvents()
        ' Normal completion returns False, while ErrFin is the single early-exit point returning
        ' True.
        Return False
ErrFin:
        Return True
    End Function
    ''' <summary>
    ''' Writes a normalized copy of ZtxtFd into Ztxt2Fd: blank or all-space entries are dropped,
    ''' each path gets a trailing backslash, and case-insensitive duplicates are removed, keeping
    ''' the first one in its original order. The input is copied into FdTemp before Ztxt2Fd is
    ''' cleared, so both arguments may be the same list.
    ''' </summary>
    Public Sub FdaCyoufuku(ByVal ZtxtFd As ArrayList, ByRef Ztxt2Fd As ArrayList)
        Dim IX As Integer
        Dim IY As Integer
        Dim Strtxt As String
        Dim Strtxtｘx As String
        Dim FdTemp As New ArrayList
        Dim FttporaF As String
        Dim FttporaF2 As String
        For Each FttporaF In ZtxtFd
            If Trim(FttporaF) <> "" Then
                Strtxt = FttporaF
                If Strtxt.Substring(Strtxt.Length - 1, 1) <> "\" Then Strtxt = Strtxt & "\"
                FdTemp.Add(Strtxt)
            End If
        Next
        ' Pairwise comparison costs O(n²). Later duplicates are blanked rather than removed, so
        ' indices stay valid during the scan, and blanks are skipped when copying out. Example:
        ' "C:\a\" at 0 and "c:\A\" at 1 leaves index 1 as "".
        For IX = 0 To FdTemp.Count - 1
            Strtxtｘx = FdTemp(IX).ToString.ToUpper
            If Strtxtｘx <> "" Then
                For IY = IX + 1 To FdTemp.Count - 1
                    If Strtxtｘx = FdTemp(IY).ToString.ToUpper Then
                        FdTemp(IY) = ""
                    End If
                Next
            End If
        Next
        Ztxt2Fd.Clear()
        For Each FttporaF2 In FdTemp
            If FttporaF2 <> "" Then Ztxt2Fd.Add(FttporaF2)
        Next
    End Sub
    ''' <summary>
    ''' Returns the position of the first entry equal to the trimmed strS, ignoring case; the
    ''' entries themselves are not trimmed. When nothing matches it returns 0, the same value as a
    ''' match on the first entry.
    ''' </summary>
    Public Function FdaCyoufuku(ByVal Ztxt2Fd As ArrayList, ByVal strS As String) As Integer
        Dim IX As Integer = 0
        Dim ITxt2 As Integer = 0
        Dim Strstr As String = ""
        For Each Strstr In Ztxt2Fd
            If Trim(strS.ToUpper) = Strstr.ToUpper Then
                ITxt2 = IX
                Exit For
            End If
            IX = IX + 1
        Next
        Return ITxt2
    End Function
    ''' <summary>
    ''' Adds seven columns to DtTbl and one row per file, taking the shown name from fname2 and the
    ''' path from the same index of Pasfnm2. The two arrays must be parallel, with Pasfnm2 at least
    ''' as long as fname2. DtTbl must not already have these column names, since Columns.Add throws
    ''' on a duplicate name. It returns True on cancel, on a progress-bar failure or on a No answer.
    ''' </summary>
    Public Function DtTbl1Set(ByVal PBar1 As System.Windows.Forms.ToolStripProgressBar, ByVal SLabel1 As System.Windows.Forms.ToolStripStatusLabel _
                  , ByVal fname2() As String, ByVal Pasfnm2() As String, ByRef DtTbl As System.Data.DataTable) As Boolean
        Dim ErrStpSW As Boolean = False
        ' A cancel left over from an earlier run stops here, before the table is touched.
        If CyudanSW Then GoTo ErrFin
        Dim DtTblFolder As System.Data.DataTable = DtTbl
        '///////////////////////////////////
        'DataTable作成
        '///////////////////////////////////
        DtTblFolder.Columns.Add("ファイル名", System.Type.GetType("System.String"))
        DtTblFolder.Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))
        DtTblFolder.Columns.Add("更新日時分秒", System.Type.GetType("System.String"))
        DtTblFolder.Columns.Add("フォルダ", System.Type.GetType("System.String"))
        DtTblFolder.Columns.Add("サイズ(非表示)", System.Type.GetType("System.Decimal"))
        DtTblFolder.Columns.Add("No", System.Type.GetType("System.Int32"))
        DtTblFolder.Columns.Add("ID", System.Type.GetType("System.Int32"))
        ' Only the local alias is cleared; DtTbl keeps the columns just added.
        DtTblFolder = Nothing
        Dim IX As Integer
        Dim I9 As Integer
        Dim IY As Integer
        Dim Spta As Long
        Dim Lastmodify As DateTime
        Dim fnamea As String
        Dim Ppth As String
        Dim Spf As String
        Dim U As DialogResult
        Dim DR As DataRow
        Dim Flvfo As System.IO.FileInfo
        'DataTable作成ループ
        I9 = fname2.Length - 1
        IX = 0
        IY = 0
        Try
            PBar1.Visible = True
            ' Maximum is the last index because the loop runs from 0 to I9.
            PBar1.Maximum = I9
            PBar1.Value = 0
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        SLabel1.Text = "抽出されたファイル名の サイズ,更新日時を 確認中・・・"
        Application.DoEvents()
        For IX = 0 To I9
            '////////////////
            If IX Mod 128 = 0 Then
                Try
                    PBar1.Value = IX
                Catch ex As Exception
                    Err.Clear()
                    GoTo ErrFin
                End Try

                Application.DoEvents()
                If CyudanSW Then GoTo ErrFin
            End If

            '////////////////////////////////////////////////
            fnamea = fname2(IX)
            Ppth = Pasfnm2(IX)
            '///////////////////
            Try
                DR = DtTbl.NewRow
                DR(0) = fnamea
                '///////////////////////
                Flvfo = My.Computer.FileSystem.GetFileInfo(Ppth)
                Spta = Flvfo.Length
                ' Example: a length of 1234567 gives "1,234,567", and 0 gives "0" because of the
                ' final 0 placeholder.
                DR(1) = Format(Spta, "###,###,###,##0")          'サイズ(Byte)
                Lastmodify = System.IO.File.GetLastWriteTime(Ppth)
                DR(2) = Lastmodify.ToString("G")                '更新日時分秒
                DR(3) = System.IO.Path.GetDirectoryName(Ppth).Replace("/", "\")
                ' The raw byte count goes into the decimal column, keeping a numeric copy beside
                ' the comma-formatted text in column 1.
                DR(4) = Spta
                ' No and ID both get IY, which advances only after Rows.Add succeeds, so a failed
                ' file leaves no gap. For example, if the second of three files fails, the rows
                ' are numbered 0 and 1.
                DR(5) = IY        'index
                DR(6) = IY        'index
                DtTbl.Rows.Add(DR)
                IY = IY + 1
            Catch ex As Exception
                Spf = " データテーブル作成中にエラーが発生しました。" & vbCr
                Spf = Spf & "エラー番号 = " & Err.Number & vbCr
                Spf = Spf & "エラーメッセージ = " & Err.Description & vbCr
                Spf = Spf & "処理を続行しますか？"
                U = MessageBox.Show(Spf, "エラーが発生しました処理を続行しますか？",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button2)
                Err.Clear()
                If U = DialogResult.No Then GoTo ErrFin
            End Try
        Next
        'データＧｒｄに反映
        With DtTbl
            ' Bound views of the table can then neither add nor delete rows.
            .DefaultView.AllowNew = False
            .DefaultView.AllowDelete = False
        End With
        Try
            PBar1.Visible = False
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        SLabel1.Text = ""
        Application.DoEvents()
        Return False
ErrFin:
        Return True
    End Function
    ''' <summary>
    ''' Works like DtTbl1Set but with eleven columns, adding the hash values, a volume serial number
    ''' and a database file ID. For each file GetT4 receives the size, last-write time and name and
    ''' returns CRC32, MD5, SHAsei1 and ID4. When ID4 is 0 the file is hashed and stored with PutT4.
    ''' A record with any empty hash is hashed again and updated with EdtT4. DrvNｍ and DrvSn receive
    ''' copies of the strings exposed by the ClassDrvChk built from txtFL.
    ''' </summary>
    Public Function DtTbl2Set(ByVal PBar1 As System.Windows.Forms.ToolStripProgressBar, ByVal SLabel1 As System.Windows.Forms.ToolStripStatusLabel _
                  , ByVal fname2() As String, ByVal Pasfnm2() As String, ByVal txtFL() As String, ByRef DtTbl As System.Data.DataTable _
                  , ByRef DrvNｍ() As String, ByRef DrvSn() As String) As Boolean
        Dim ErrStpSW As Boolean = False
        Dim ID4 As Integer
        ' At this jump ConFL and DrvSiyou are still Nothing, because VB locals are procedure-wide
        ' and start as Nothing. This is why ErrFin tests both before closing them.
        If CyudanSW Then GoTo ErrFin
        Dim DrvSiyou As New ClassDrvChk(txtFL)
        Application.DoEvents()
        Dim DtTblFolder As System.Data.DataTable
        DtTblFolder = DtTbl
        '///////////////////////////////////
        'DataTable作成
        Dim Lastmodify As DateTime
        Dim IX As Integer
        Dim I9 As Integer
        Dim IY As Integer
        Dim Spta As Long
        Dim Ppth As String
        Dim Spf As String
        Dim U As DialogResult
        Dim DR As DataRow
        Dim Flvfo As System.IO.FileInfo
        DrvNｍ = New String(DrvSiyou.DrvNｍStr.Length - 1) {}
        DrvSn = New String(DrvSiyou.DrvNｍStr.Length - 1) {}
        ' Both arrays are sized from DrvNｍStr, so DrvSnStr must have at least as many entries.
        For IY = 0 To DrvNｍ.Length - 1
            DrvNｍ(IY) = DrvSiyou.DrvNｍStr(IY)
            DrvSn(IY) = DrvSiyou.DrvSnStr(IY)
        Next
        With DtTblFolder
            .Columns.Add("No", System.Type.GetType("System.Int32"))
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))
            .Columns.Add("サイズ", System.Type.GetType("System.Decimal"))
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))
            .Columns.Add("CRC32", System.Type.GetType("System.String"))
            .Columns.Add("MD5", System.Type.GetType("System.String"))
            .Columns.Add("SHA-1", System.Type.GetType("System.String"))
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))
            .Columns.Add("ファイルID", System.Type.GetType("System.Int32"))
        End With
        DtTblFolder = Nothing

        'DataTable作成ループ
        I9 = fname2.Length - 1
        IX = 0
        IY = 0

        Try
            PBar1.Visible = True
            PBar1.Maximum = I9
            PBar1.Value = 0
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        SLabel1.Text = "抽出されたファイル名の ハッシュ値を 検索＆算出中・・・"

        Application.DoEvents()
        Dim ConFL As OleDb.OleDbConnection
        ' One connection serves the GetT4 lookups. Each hashing path that completes opens a fresh
        ' connection before the next file is looked up.
        ConFL = New OleDb.OleDbConnection(ClaDbSubs.StrSetuzoku)
        ConFL.Open()
        For IX = 0 To I9
            ' IX Mod 1 is 0 for every IX, so progress, the status text and the cancel check run on
            ' each file. The label shows the total first, then the current position: with 10
            ' files, the third reads "…10／3".
            If IX Mod 1 = 0 Then
                Try
                    PBar1.Value = IX
                    SLabel1.Text = "抽出されたファイル名の ハッシュ値を 検索＆算出中・・・" & I9 + 1 & "／" & IX + 1
                Catch ex As Exception
                    Err.Clear()
                    GoTo ErrFin
                End Try

                If CyudanSW Then GoTo ErrFin
            End If
            '////////////////////////////////////////////////
            Ppth = Pasfnm2(IX)
            '///////////////////
            Try
                DR = DtTbl.NewRow
                DR(0) = IY
                DR(1) = fname2(IX)
                '///////////////////////
                Flvfo = My.Computer.FileSystem.GetFileInfo(Ppth)
                Spta = Flvfo.Length
                DR(2) = Spta
                DR(3) = Format(Spta, "###,###,###,##0")         'サイズ(Byte)
                Lastmodify = System.IO.File.GetLastWriteTime(Ppth)
                DR(4) = Lastmodify.ToString("G")                '更新日時分秒
                Dim CRC32 As String
                Dim MD5 As String
                Dim SHAsei1 As String
                CRC32 = ""
                MD5 = ""
                SHAsei1 = ""
                Dim ErFl As Boolean
                ErFl = ClaDbSubs.GetT4(Spta, Lastmodify, fname2(IX), CRC32, MD5, SHAsei1, ID4, ConFL)
                ' A True flag from GetT4, PutT4 or EdtT4 ends the whole run through ErrFin without
                ' asking the user.
                If ErFl Then GoTo ErrFin
                If ID4 = 0 Then
                    ' The connection stays closed while the file is hashed and PutT4 runs. It is
                    ' reopened after a successful write, or when the file is skipped.
                    ConFL.Close()
                    If ConFL IsNot Nothing Then
                        ConFL.Dispose()
                    End If
                    'DBにデータが無いときのみ処理
                    Dim Hash As String
                    Dim Mdhash As String
                    Dim CRChash As String
                    Hash = ""
                    Mdhash = ""
                    CRChash = ""
                    ErFl = False
                    ' The constructor call is what produces the values: CRChash, Mdhash, Hash and
                    ' ErFl are read straight after it.
                    Dim Wks As New ClassSHA1MD5CRC32(Ppth, CRChash, Mdhash, Hash, ErFl)
                    ' When hashing fails the file is skipped: no row is added and IY does not
                    ' advance. The connection is opened again for the files after it.
                    If ErFl Then
                        Wks.Dispose()
                        ConFL = New OleDb.OleDbConnection(ClaDbSubs.StrSetuzoku)
                        ConFL.Open()
                        Continue For
                    End If
                    DR(5) = CRChash
                    DR(6) = Mdhash
                    DR(7) = Hash
                    Wks.Dispose()
                    ErFl = ClaDbSubs.PutT4(Spta, Lastmodify, fname2(IX), CRChash, Mdhash, Hash, ID4)
                    If ErFl Then GoTo ErrFin
                    ' Column 10 takes the ID4 that PutT4 hands back for this file.
                    DR(10) = ID4
                    ConFL = New OleDb.OleDbConnection(ClaDbSubs.StrSetuzoku)
                    ConFL.Open()
                Else
                    'DBにデータが有ったとき
                    If CRC32 = "" Or MD5 = "" Or SHAsei1 = "" Then
                        ConFL.Close()
                        If ConFL IsNot Nothing Then
                            ConFL.Dispose()
                        End If
                        Dim Hash As String
                        Dim Mdhash As String
                        Dim CRChash As String
                        Hash = ""
                        Mdhash = ""
                        CRChash = ""
                        ErFl = False
                        Dim Wks As New ClassSHA1MD5CRC32(Ppth, CRChash, Mdhash, Hash, ErFl)

                        If ErFl Then
                            Wks.Dispose()
                            ConFL = New OleDb.OleDbConnection(ClaDbSubs.StrSetuzoku)
                            ConFL.Open()
                            Continue For
                        End If
                        DR(5) = CRChash
                        DR(6) = Mdhash
                        DR(7) = Hash
                        DR(10) = ID4
                        Wks.Dispose()
                        ErFl = ClaDbSubs.EdtT4(ID4, CRChash, Mdhash, Hash)
                        If ErFl Then GoTo ErrFin
                        ConFL = New OleDb.OleDbConnection(ClaDbSubs.StrSetuzoku)
                        ConFL.Open()
                    Else
                        ' All three hashes came from the database, so the file is not read and the
                        ' connection stays open for the next lookup.
                        DR(5) = CRC32
                        DR(6) = MD5
                        DR(7) = SHAsei1
                        DR(10) = ID4
                    End If
                End If
                ' The volume serial is taken for the drive of Ppth, as resolved by DrvSiyou.
                DR(8) = DrvSiyou.BolSnSer(Ppth)
                Dim SPPtha As String
                ' Mono gives "/" for the separators it adds; the folder keeps the "\" it was typed with.
                SPPtha = System.IO.Path.GetDirectoryName(Ppth).Replace("/", "\")
                DR(9) = ClaDbSubs.Zansyu(SPPtha)
                DtTbl.Rows.Add(DR)
                ' IY fills the No column and advances only for added rows, so skipped or failed
                ' files leave no gap. The file ID in column 10 follows the database instead.
                IY = IY + 1
                Application.DoEvents()
            Catch ex As Exception
                Spf = " データテーブル作成中にエラーが発生しました。" & vbCr
                Spf = Spf & "エラー番号 = " & Err.Number & vbCr
                Spf = Spf & "エラーメッセージ = " & Err.Description & vbCr
                Spf = Spf & "処理を続行しますか？"
                U = MessageBox.Show(Spf, "エラーが発生しました処理を続行しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button2)
                Err.Clear()
                If U = DialogResult.No Then GoTo ErrFin
            End Try
        Next
        ' Reached only when the loop finishes; early exits close the connection in ErrFin.
        ConFL.Close()
        If ConFL IsNot Nothing Then
            ConFL.Dispose()
        End If
        'データＧｒｄに反映
        With DtTbl
            .DefaultView.AllowNew = False
            .DefaultView.AllowDelete = False
        End With
        Application.DoEvents()
        If DrvSiyou IsNot Nothing Then
            DrvSiyou.Dispose()
        End If
        Try
            ' Shows total over total briefly before the label is cleared below.
            SLabel1.Text = "抽出されたファイル名の ハッシュ値を 検索＆算出中・・・" & I9 + 1 & "／" & I9 + 1
            PBar1.Visible = False
        Catch ex As Exception
            Err.Clear()
            GoTo ErrFin
        End Try
        SLabel1.Text = ""
        ' Exit Function returns the Boolean default False, meaning completion, matching the Return
        ' False of the other methods.
        Exit Function
ErrFin:
        If ConFL IsNot Nothing Then
            ConFL.Close()
            ConFL.Dispose()
        End If
        If DrvSiyou IsNot Nothing Then
            DrvSiyou.Dispose()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Adds every folder below folderName to subFolders, each one after all of its own descendants.
    ''' For C:\x containing a, which holds b, the list gets C:\x\a\b and then C:\x\a; folderName
    ''' itself is not added. ErSTP turns True only on a No answer, and the recursion unwinds on that
    ''' or on CyudanSW.
    ''' </summary>
    Private Sub GetZnSubfolders(ByVal folderName As String, ByVal BooKAKUSHI As Boolean, ByRef subFolders As ArrayList, ByRef ErSTP As Boolean)
        Dim dirs() As String
        Dim dirInfo As System.IO.DirectoryInfo
        Dim StrMsgbo As String
        Dim StrMsgns As String
        Dim istr As Integer
        Dim T As DialogResult
        Dim TemplateFolder As String
        '////////////////////////////////////////////////////////
        'BooKAKUSHI = True OR Length < 4 (BooKAKUSHI = False AND Length >= 4 )
        '////////////////////////////////////////////////////////
        Try
            TemplateFolder = folderName
            If TemplateFolder.Substring(TemplateFolder.Length - 1, 1) <> "\" Then TemplateFolder = TemplateFolder & "\"
            ' When BooKAKUSHI is False and the path has at least four characters, so it is not a
            ' drive root such as "C:\", a folder carrying the Hidden attribute is not listed. Its
            ' caller still adds the hidden folder itself; only the folders below it are skipped.
            If BooKAKUSHI Or Len(TemplateFolder) < 4 Then
                dirs = System.IO.Directory.GetDirectories(TemplateFolder)
            Else
                dirInfo = New System.IO.DirectoryInfo(TemplateFolder)
                StrMsgns = dirInfo.Attributes.ToString
                ' The flags are tested by searching their ToString text for "Hidden", for example
                ' "Hidden, Directory".
                istr = InStrRev(StrMsgns, "Hidden")
                If istr > 0 Then
                    ' dirs is still Nothing here, so ErrFinx ends the call at once.
                    GoTo ErrFinx
                Else
                    dirs = System.IO.Directory.GetDirectories(TemplateFolder)
                End If
            End If
        Catch ex As Exception
            'システムフォルダ等にアクセスしたときの為。
            If Err.Number = 5 Then
                Err.Clear()
                Exit Sub
            Else
                ' ErSTP is reset before asking, so a Yes answer lets the callers keep iterating.
                ErSTP = False
                StrMsgbo = folderName & vbCr & vbCr & " (フォルダ)からのサブフォルダ抽出時にエラーが発生しました。" & vbCr
                StrMsgbo = StrMsgbo & "エラー番号 = " & Err.Number & vbCr
                StrMsgbo = StrMsgbo & "エラーメッセージ = " & Err.Description & vbCr
                StrMsgbo = StrMsgbo & "処理を続行しますか？"
                T = MessageBox.Show(StrMsgbo, "予期せぬエラーが発生しました処理を続行しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Err.Clear()
                If T = DialogResult.No Then ErSTP = True
                Application.DoEvents()
                Exit Sub
            End If
        End Try
        'フォルダを取得できなかった場合のエラー処理
ErrFinx:
        If dirs Is Nothing Then Exit Sub
        Dim dir As String
        For Each dir In dirs
            GetZnSubfolders(dir, BooKAKUSHI, subFolders, ErSTP)
            Application.DoEvents()
            If ErSTP = True Then Exit Sub
            If CyudanSW Then Exit Sub
            ' Separators are normalized to backslashes; a "\/" pair becomes a single "\".
            subFolders.Add(dir.Replace("\/", "\").Replace("/", "\"))
        Next
    End Sub
#Region "Dispose"
    ' IDisposable
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here. The flag only records that Dispose has run, and ClaDbSubs is
        ' not disposed by it.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
#End Region
#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の 「Dispose(ByVal disposing As Boolean)」 に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
