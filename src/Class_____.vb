''' <summary>
''' Shared WinForms helpers that check text boxes naming files or folders, remove duplicate lines
''' regardless of case, split text on CRLF, and set where open and save dialogs start. Each check
''' function shows a message box on bad input, moves focus to the box or the offending line through
''' StFocus, and returns True. A False result means the input passed. DirTxtChk runs the longest
''' path: it removes duplicates with CyoufukuDel, checks drive letters through ClassDrvChk, then
''' checks each path and fills the caller's txtFd and txtBs arrays in step. Nothing is kept between
''' calls, and Dispose only sets a flag.
''' </summary>
Public Class Class共通＿雑用
    Implements IDisposable


    ''' <summary>
    ''' Returns the last non-empty CRLF-separated line of Txt, so "a" CRLF "b" CRLF gives "b". If
    ''' the split gives no array or an empty one, the index throws and "" is returned.
    ''' </summary>
    Public Function strTxtBxBtmChi(ByVal Txt As String) As String '主な文字列　の　最終行
        Dim sa() As String = Nothing
        Dim sab As String = ""
        Call strToHairetu(Txt, False, sa)
        Try
            sab = sa(sa.GetUpperBound(0))
        Catch
            Err.Clear()
        End Try
        strTxtBxBtmChi = sab
    End Function

    ''' <summary>
    ''' Works like strTxtBxBtmChi but keeps empty entries, so text that ends in CRLF yields ""
    ''' instead of the last written line.
    ''' </summary>
    Public Function strTxtBxBtmBrn(ByVal Txt As String) As String '分割文字列　の　最終行
        Dim sa() As String = Nothing
        Dim sab As String = ""
        Call strToHairetu(Txt, True, sa)
        Try
            sab = sa(sa.GetUpperBound(0))
        Catch
            Err.Clear()
        End Try
        strTxtBxBtmBrn = sab
    End Function

    ''' <summary>
    ''' Drops every candidate name that already appears as a line of SlaveTextBox, ignoring case,
    ''' and packs the remaining names into txtFd. The blanking writes into the caller's fileName
    ''' elements, because a ByVal array parameter still refers to the same array.
    ''' </summary>
    Sub CyoufukuChk(ByVal SlaveTextBox As TextBox, ByVal fileName() As String, ByRef txtFd() As String) '重複のはじき
        Dim r As Integer
        Dim rr As Integer
        Dim ss As String
        Dim flg As Boolean
        Dim s() As String
        Dim GyouSuu As Integer

        s = SlaveTextBox.Lines

        ' flg makes the warning and the beep happen once per call, however many duplicates are
        ' found.
        flg = False
        For r = 0 To s.GetUpperBound(0)
            ss = s(r).ToUpper
            For rr = 0 To fileName.GetUpperBound(0)
                If ss = fileName(rr).ToUpper Then
                    If flg = False Then
                        flg = True
                        Formメッセージ.serText(0, 0, "重複分は追加していません。", 1.5)
                        Formメッセージ.Show()
                        Call HajikiOto()
                    End If
                    fileName(rr) = ""
                End If
            Next rr
        Next r

        ' txtFd grows one slot per remaining name. If every name was a duplicate, txtFd is left as
        ' the caller passed it. For example, lines {"A.TXT"} and names {"a.txt","b.txt"} give
        ' txtFd = {"b.txt"}.
        GyouSuu = 0
        For rr = 0 To fileName.GetUpperBound(0)
            If fileName(rr) <> "" Then
                ReDim Preserve txtFd(GyouSuu)
                txtFd(GyouSuu) = fileName(rr)
                GyouSuu = GyouSuu + 1
            End If
        Next rr
    End Sub


    ''' <summary>
    ''' 37 Hz is the lowest frequency Console.Beep accepts; after the beep the calling thread pauses
    ''' another 100 ms.
    ''' </summary>
    Sub HajikiOto()
        Console.Beep(37, 5)
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>
    ''' Rebuilds the box text in strK without its empty lines and ends each kept line with CRLF.
    ''' Lines holding only spaces are kept, because the test does not trim.
    ''' </summary>
    Sub ketuDel(ByVal SlaveTextBox As TextBox, ByRef strK As String) 'TextBoxの１行置き削除
        Dim i As Integer
        Dim s As String
        Dim stxts() As String

        stxts = SlaveTextBox.Lines

        strK = ""
        For i = 0 To stxts.Length - 1
            s = stxts(i)
            If s <> "" Then
                strK = strK & s & vbCrLf
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Splits only on the two-character CRLF, so a lone LF stays inside an entry. With Kara True,
    ''' "a" CRLF CRLF "b" gives {"a","","b"}; with Kara False it gives {"a","b"}. If Split throws,
    ''' for example because Txt is Nothing, Hretu keeps whatever the caller passed in.
    ''' </summary>
    Public Sub strToHairetu(ByVal Txt As String, ByVal Kara As Boolean, ByRef Hretu() As String)
        Dim sa(0) As String
        sa(0) = vbCrLf
        Try
            If Kara = True Then
                Hretu = Txt.Split(sa, System.StringSplitOptions.None)
            Else
                Hretu = Txt.Split(sa, System.StringSplitOptions.RemoveEmptyEntries)
            End If
        Catch
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True after a warning and a refocus when the box is blank or names no existing file.
    ''' Reaching Exit Function returns the default False, which means the path can be used.
    ''' </summary>
    Public Function FL１Chk(ByVal TxtBx As TextBox, ByVal strQfile As String) As Boolean
        Dim flg As Boolean = False
        ' Trim is used only for the blank test; the existence check below uses the untrimmed text.
        If Trim(TxtBx.Text) = "" Then
            MessageBox.Show(strQfile & " が指定されていません。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo Err
        End If
        Dim bl As Boolean

        Try
            bl = System.IO.File.Exists(TxtBx.Text) '存在チェック
        Catch ex As Exception
            ' Inside a Catch block VB fills the Err object from the caught exception, so
            ' Err.Number and Err.Description describe it here.
            MessageBox.Show(TxtBx.Text & vbCr & vbCr & " (ファイル)の存在確認時にエラーが発生しました。" & vbCr & "エラー番号 = " & Err.Number & vbCr & "エラーメッセージ = " & Err.Description, "[" & strQfile & "]エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            GoTo Err
        End Try

        If bl = False Then
            MessageBox.Show(TxtBx.Text & " は存在しません。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo Err
        End If
        Exit Function
Err:
        flg = True
        TxtBx.Select()
        Return flg
    End Function

    ''' <summary>
    ''' Same checks and return convention as FL１Chk; only the wording of the blank-input message
    ''' differs.
    ''' </summary>
    Public Function FLGetChk(ByVal TxtBx As TextBox, ByVal strQfile As String) As Boolean
        Dim flg As Boolean = False
        If Trim(TxtBx.Text) = "" Then
            MessageBox.Show(strQfile & " を指定して下さい。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo Err
        End If

        Dim bl As Boolean
        Try
            bl = System.IO.File.Exists(TxtBx.Text) '存在チェック
        Catch ex As Exception
            MessageBox.Show(TxtBx.Text & vbCr & vbCr & " (ファイル)の存在確認時にエラーが発生しました。" & vbCr & "エラー番号 = " & Err.Number & vbCr & "エラーメッセージ = " & Err.Description, "[" & strQfile & "]エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            GoTo Err
        End Try

        If bl = False Then
            MessageBox.Show(TxtBx.Text & " は存在しません。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo Err
        End If
        Exit Function
Err:
        flg = True
        TxtBx.Select()
        Return flg
    End Function

    ''' <summary>
    ''' Checks an output path. Blank input fails and a file that does not exist passes. An existing
    ''' file fails if it is read-only, hidden, compressed or a system file. Like the other checks,
    ''' it returns True on failure.
    ''' </summary>
    Public Function FlPutCheck(ByVal TextBox2 As TextBox, ByVal strQfile As String) As Boolean
        Dim strSys As String = Nothing
        Dim flg As Boolean = False

        If Trim(TextBox2.Text) = "" Then
            MessageBox.Show(strQfile & " を指定して下さい。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo strErr
        End If

        Dim bl As Boolean
        Try
            bl = System.IO.File.Exists(TextBox2.Text) '存在チェック
        Catch ex As System.Exception
            MessageBox.Show(TextBox2.Text & vbCr & vbCr & " の 存在確認時にエラーが発生しました。" & vbCr & "エラー番号 = " & Err.Number & vbCr & "エラーメッセージ = " & Err.Description, "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Err.Clear()
            GoTo strErr
        End Try

        If bl = True Then
            Dim Attr As System.IO.FileAttributes
            Dim FlgURS As Boolean
            Try
                Attr = IO.File.GetAttributes(TextBox2.Text)
            Catch ex As System.Exception
                MessageBox.Show(TextBox2.Text & vbCr & vbCr & " の ファイル属性判別時にエラーが発生しました。" & vbCr & "エラー番号 = " & Err.Number & vbCr & "エラーメッセージ = " & Err.Description, "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Err.Clear()
                GoTo strErr
            End Try

            ' Each attribute test overwrites strSys, so when several flags are set the message
            ' names the last match; a read-only system file is reported as a system file.
            FlgURS = True
            If (Attr And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                strSys = "読み取り専用ファイル"
                FlgURS = False
            End If
            If (Attr And IO.FileAttributes.Hidden) = IO.FileAttributes.Hidden Then
                strSys = "隠しファイル"
                FlgURS = False
            End If
            If (Attr And IO.FileAttributes.Compressed) = IO.FileAttributes.Compressed Then
                strSys = "圧縮ファイル"
                FlgURS = False
            End If
            If (Attr And IO.FileAttributes.System) = IO.FileAttributes.System Then
                strSys = "システムファイル"
                FlgURS = False
            End If

            If FlgURS = False Then
                MessageBox.Show(TextBox2.Text & " は、" & strSys & "です。" & vbCr & vbCr & "別のファイル名 を 指定して下さい。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo strErr
            End If
        End If
        Exit Function
strErr:
        flg = True
        TextBox2.Select()
        Return flg
    End Function

    ''' <summary>
    ''' Checks a multi-line list of folders (when strMSG is "フォルダ") or of files, returning True on
    ''' failure. On success, txtFd holds each existing path and txtBs holds X.BolSnSer for that path
    ''' at the same index.
    ''' </summary>
    Public Function DirTxtChk(ByVal TxtBx As TextBox, ByVal strQfile As String, _
                                ByVal strMSG As String, _
                                ByRef txtFd() As String, ByRef txtBs() As String) As Boolean '一覧のフォルダー指定チェック
        Dim flg As Boolean = False
        Dim X As ClassDrvChk = Nothing
        If Trim(TxtBx.Text) = "" Then
            MessageBox.Show(strMSG & "を 指定して下さい。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TxtBx.Select()
            GoTo strErr1
        End If

        Dim cotSyu As Integer
        Dim bl As Boolean
        Dim r As Integer
        Dim rr As Integer
        Dim strCr As String
        Dim strDr As String
        Dim strIsDir As String
        Dim MaxGf As Integer


        Dim stxt() As String = Nothing
        Dim stxts() As String = Nothing
        ' TxtBx.Lines returns a new array on each read. stxts can therefore be edited by
        ' CyoufukuDel while stxtv keeps the original lines, so the box can be restored.
        stxts = TxtBx.Lines

        Dim stxtv() As String = TxtBx.Lines

        ' CyoufukuDel blanks later duplicates in stxts and counts them in MaxGf. MaxGf stays 0
        ' when there are no duplicates or only one line.
        Call CyoufukuDel(stxts, stxt, MaxGf)

        Application.DoEvents()
        X = New ClassDrvChk(stxts)
        Application.DoEvents()

        For r = 0 To stxts.Length - 1
            strDr = Microsoft.VisualBasic.Left(stxts(r), 1).ToUpper
            strCr = stxts(r)
            ' Lines starting with a space or "\" skip the drive check, and so do blanked
            ' duplicates. For "d:\data", strDr is "D", which is matched as "D:\" against
            ' X.DrvNｍStr.
            If Trim(strDr) <> "" And strDr <> "\" Then
                flg = False
                For rr = 0 To X.DrvNｍStr.Length - 1
                    If strDr & ":\" = X.DrvNｍStr(rr).ToUpper Then
                        If X.DrvOkStr(rr) = "NG" Then
                            MessageBox.Show(strCr & vbCr & vbCr & strDr & ": ドライブの準備ができていません。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Call StFocus(TxtBx, stxts(r))
                            GoTo strErr1
                        End If
                        flg = True
                    End If
                Next rr
                ' flg is cleared for each line and stays False only when no entry of X.DrvNｍStr
                ' matched the letter.
                If flg = False Then
                    MessageBox.Show(strCr & vbCr & vbCr & strDr & ": ドライブは存在しません。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Call StFocus(TxtBx, stxts(r))
                    GoTo strErr1
                End If
            End If
        Next r

        cotSyu = 0

        For r = 0 To stxts.Length - 1
            strCr = stxts(r)
            strIsDir = strCr
            If Trim(strIsDir) <> "" Then
                Try
                    If strMSG = "フォルダ" Then
                        ' Folder paths gain a trailing "\", so "C:\work" becomes "C:\work\", and
                        ' that form is what goes into txtFd.
                        If strIsDir.Substring(strIsDir.Length - 1, 1) <> "\" Then strIsDir = strIsDir & "\"
                        bl = System.IO.Directory.Exists(strIsDir) '存在チェック
                    Else
                        bl = System.IO.File.Exists(strIsDir) '存在チェック
                    End If
                Catch ex As System.Exception
                    MessageBox.Show(strIsDir & vbCr & vbCr & "（" & strMSG & "）の存在確認時にエラーが発生しました。" & vbCr & "エラー番号 = " & Err.Number & vbCr & "エラーメッセージ = " & Err.Description, "[" & strQfile & "]" & " エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Err.Clear()
                    Call StFocus(TxtBx, strCr)
                    GoTo strErr1
                End Try

                ' txtFd and txtBs grow together so that index i means the same path in both; the
                ' first missing path stops the whole check.
                If bl = True Then
                    ReDim Preserve txtFd(cotSyu)
                    ReDim Preserve txtBs(cotSyu)
                    txtFd(cotSyu) = strIsDir
                    txtBs(cotSyu) = X.BolSnSer(strIsDir)
                    cotSyu = cotSyu + 1
                Else
                    MessageBox.Show(strIsDir & vbCr & vbCr & "（" & strMSG & "）が存在しません 確認して下さい。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Call StFocus(TxtBx, strCr)
                    GoTo strErr1
                End If
            End If
        Next r

        ' Reached only when every line was blank or whitespace.
        If cotSyu = 0 Then
            MessageBox.Show(strMSG & "を 指定して下さい。", "[" & strQfile & "]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TxtBx.Select()
            GoTo strErr1
        End If

        ' When duplicates were removed, the box is rewritten with the cleaned list and up to 10
        ' removed names are shown, in the upper case CyoufukuDel stored. An extra "・" line shows
        ' that more than 10 were removed.
        If MaxGf > 0 Then
            TxtBx.Lines = txtFd
            Dim strGf As String
            Dim siys As Integer
            Dim strTuzuki As String
            If MaxGf > 10 Then
                siys = 10
                strTuzuki = "   ・" & vbCr
            Else
                siys = MaxGf
                strTuzuki = vbCr
            End If
            strGf = ""
            For r = 0 To siys - 1
                strGf = strGf & vbCr & stxt(r)
            Next r
            Dim Result As DialogResult = MessageBox.Show(strGf & vbCr & strTuzuki & "同じ" & strMSG & "が指定されていたので一方を削除しました。" & vbCr & "処理を続行しますか？", "[" & strQfile & "] " & strMSG & "の重複を削除", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            ' Answering No puts the original lines back and highlights the first duplicate before
            ' returning failure.
            If Result = DialogResult.No Then
                TxtBx.Lines = stxtv
                Call StFocus(TxtBx, stxt(0))
                GoTo strErr1
            End If
        End If

        ' X is disposed on both the success path and the failure path.
        If Not X Is Nothing Then X.Dispose()

        Exit Function
strErr1:
        DirTxtChk = True
        If Not X Is Nothing Then X.Dispose()
        Exit Function
    End Function

    ''' <summary>
    ''' Selects the first case-insensitive occurrence of strS in the box text. InStr counts from 1,
    ''' hence intI - 1 for the zero-based Select.
    ''' </summary>
    Public Sub StFocus(ByVal TxtBx As TextBox, ByVal strS As String)
        Dim intI As Integer
        intI = InStr(TxtBx.Text, strS, CompareMethod.Text)
        If intI > 0 Then
            TxtBx.Focus()
            TxtBx.Select(intI - 1, strS.Length)
            TxtBx.ScrollToCaret()
        End If
    End Sub


    ''' <summary>
    ''' For each line, blanks every later line that matches it regardless of case and records the
    ''' upper-cased text in txtGf; blank lines are never recorded. For example,
    ''' {"C:\a","c:\A","C:\a"} becomes {"C:\a","",""} with txtGf = {"C:\A","C:\A"} and GfMax = 2.
    ''' </summary>
    Sub CyoufukuDel(ByRef txtLine() As String, ByRef txtGf() As String, ByRef GfMax As Integer) '重複を削除

        Dim r As Integer
        Dim rr As Integer
        Dim ss As String

        ' With zero or one line, GfMax and txtGf are not touched, so the caller's values stand.
        If txtLine.Length > 1 Then
            GfMax = 0
            For r = 0 To txtLine.Length - 1
                ss = txtLine(r).ToUpper
                For rr = r + 1 To txtLine.Length - 1
                    If ss = txtLine(rr).ToUpper And Trim(txtLine(rr)) <> "" Then
                        txtLine(rr) = ""
                        ReDim Preserve txtGf(GfMax)
                        txtGf(GfMax) = ss
                        GfMax = GfMax + 1
                    End If
                Next rr
            Next r
        End If
    End Sub

    Public Sub SykiFlOpen(ByVal openFileDialog1 As System.Windows.Forms.OpenFileDialog, ByVal strChi As String, ByVal BtnTX As String)
        Dim wYbun5 As String
        With openFileDialog1

            ' Each candidate is used only if the file exists. The order is the text box path, then
            ' BtnTX, then the desktop. A name left from an earlier use is not a candidate.
            .FileName = ""
            ' strChi is used only if it names an existing file. An exception clears both fields,
            ' and the next candidate is tried.
            If Trim(strChi) <> "" Then
                wYbun5 = strChi
                Try
                    If System.IO.File.Exists(wYbun5) Then
                        .FileName = System.IO.Path.GetFileName(wYbun5)
                        .InitialDirectory = System.IO.Path.GetDirectoryName(wYbun5)
                    End If
                Catch ex As System.Exception
                    .FileName = ""
                    .InitialDirectory = ""
                    Err.Clear()
                End Try
                If .FileName <> "" Then GoTo strErr
            End If

            If Trim(BtnTX) <> "" Then
                wYbun5 = BtnTX
                Try
                    If System.IO.File.Exists(wYbun5) Then
                        .FileName = System.IO.Path.GetFileName(wYbun5)
                        .InitialDirectory = System.IO.Path.GetDirectoryName(wYbun5)
                    End If
                Catch ex As System.Exception
                    .FileName = ""
                    .InitialDirectory = ""
                    Err.Clear()
                End Try
                If .FileName <> "" Then GoTo strErr
            End If

            ' The desktop path ends in "\", so GetFileName yields "" and GetDirectoryName yields
            ' the desktop folder, and the dialog opens there with no file name.
            wYbun5 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\"
            Try
                .FileName = System.IO.Path.GetFileName(wYbun5)
                .InitialDirectory = System.IO.Path.GetDirectoryName(wYbun5)
            Catch ex As System.Exception
                .FileName = ""
                .InitialDirectory = ""
                Err.Clear()
            End Try
strErr:
        End With
    End Sub

    ''' <summary>
    ''' Same candidate order as SykiFlOpen, but a candidate is taken whether or not the file exists.
    ''' A candidate ending in "\" gives an empty FileName, so the next candidate is tried.
    ''' </summary>
    Public Sub SykiFlSave(ByVal saveFileDialog1 As System.Windows.Forms.SaveFileDialog, ByVal strChi As String, ByVal BtnTX As String)
        Dim wYbun5 As String
        With saveFileDialog1

            If Trim(strChi) <> "" Then
                wYbun5 = strChi
                Try
                    .FileName = System.IO.Path.GetFileName(wYbun5)
                    .InitialDirectory = System.IO.Path.GetDirectoryName(wYbun5)
                Catch ex As System.Exception
                    .FileName = ""
                    .InitialDirectory = ""
                    Err.Clear()
                End Try
                If .FileName <> "" Then GoTo strErr
            End If

            If Trim(BtnTX) <> "" Then
                wYbun5 = BtnTX
                Try
                    .FileName = System.IO.Path.GetFileName(wYbun5)
                    .InitialDirectory = System.IO.Path.GetDirectoryName(wYbun5)
                Catch ex As System.Exception
                    .FileName = ""
                    .InitialDirectory = ""
                    Err.Clear()
                End Try
                If .FileName <> "" Then GoTo strErr
            End If

            wYbun5 = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\"
            Try
                .FileName = System.IO.Path.GetFileName(wYbun5)
                .InitialDirectory = System.IO.Path.GetDirectoryName(wYbun5)
            Catch ex As System.Exception
                .FileName = ""
                .InitialDirectory = ""
                Err.Clear()
            End Try
strErr:
        End With
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        '重複する呼び出しを検出する。

    ''' <summary>
    ''' No resources are held; disposedValue only records that Dispose ran.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                '明示的に呼び出されたときにマネージ リソースを解放します。

            End If

            '共有されたアンマネージ リソースを解放します。

        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
