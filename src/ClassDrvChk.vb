''' <summary>
''' Builds a table of the machine's drives when constructed, held in four parallel arrays that share
''' one index. It then uses that table to turn drive paths into volume serial numbers and back, and
''' to open folders or files in Explorer. BolSnSer and DoraivSer scan these arrays, so they need an
''' instance made with the drive-line constructor. Hiraku relies on DoraivSer to turn a stored
''' serial back into the letter that volume is mounted on now. Network locations bypass the table
''' and are marked by the text "Network" or by "\\".
''' </summary>
Public Class ClassDrvChk : Implements IDisposable

    ''' <summary>
    ''' Root names as returned by GetDrives, for example "C:\"; index i here and in the three arrays
    ''' below describes the same drive.
    ''' </summary>
    Public DrvNｍStr() As String
    Public DrvTpStr() As String
    Public DrvOkStr() As String
    ''' <summary>
    ''' Volume serial read through WMI; left Nothing for drives marked NG.
    ''' </summary>
    Public DrvSnStr() As String


    ''' <summary>
    ''' Each txtLine entry is reduced to its first character as a drive letter, so "d", "D:" and
    ''' "D:\data" all select D:\. Only letters among the current drives are kept, in txtLine order,
    ''' and a letter listed twice gives two entries.
    ''' </summary>
    Public Sub New(ByVal txtLine() As String)
        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim strDrv As String
        Dim DriveType As String
        Dim drivess As Integer
        Dim twk() As String = Nothing


        Form2メッセージ.serText(0, 0, "デバイスの接続状況を確認中・・・")
        Form2メッセージ.Show()
        Form2メッセージ.Refresh()

        ' Snapshot of every drive root; afterwards drivess is the last valid index, or -1 when
        ' there are none.
        For Each drive As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
            ReDim Preserve twk(drivess)
            twk(drivess) = drive.Name
            drivess = drivess + 1
        Next drive
        drivess = drivess - 1

        ' No lines, or a single empty line, means list every drive, in the order GetDrives returns them.
        If txtLine.Length = 0 OrElse txtLine.Length <= 1 And txtLine(0) = "" Then
            For ii = 0 To drivess
                ReDim Preserve DrvNｍStr(ii)
                DrvNｍStr(ii) = twk(ii)
            Next ii
            ii = drivess
        Else
            i = 0
            For ii = 0 To txtLine.Length - 1
                ' An empty line gives ":\", which matches no drive and is skipped.
                strDrv = Left(txtLine(ii), 1).ToUpper & ":\"

                For iii = 0 To drivess
                    If strDrv = twk(iii) Then
                        ReDim Preserve DrvNｍStr(i)
                        DrvNｍStr(i) = twk(iii)
                        i = i + 1
                    End If
                Next iii
            Next ii
            ' With no match i stays 0, so ii becomes -1, the four arrays are sized empty and the
            ' loop below does not run.
            ii = i - 1
        End If

        ' Gives the other three arrays the same length as DrvNｍStr so one index addresses all
        ' four.
        ReDim Preserve DrvNｍStr(ii)
        ReDim Preserve DrvTpStr(ii)
        ReDim Preserve DrvOkStr(ii)
        ReDim Preserve DrvSnStr(ii)
        For i = 0 To ii
            ' 記憶媒体の種類を調べる
            Dim drive As New System.IO.DriveInfo(Left(DrvNｍStr(i), 1))
            DriveType = ""
            ' Codes stored: CDRom gives "DVD", Fixed and Ram give "HDD", Network gives "\\",
            ' Removable gives "USB", NoRootDirectory and Unknown give "ANU".
            Select Case drive.DriveType
                Case System.IO.DriveType.CDRom
                    DriveType = "光ディスクドライブ(CD-ROM,DVD-ROMなど)"
                    DrvTpStr(i) = "DVD"
                Case System.IO.DriveType.Fixed
                    DriveType = "固定ディスク"
                    DrvTpStr(i) = "HDD"
                Case System.IO.DriveType.Network
                    DriveType = "ネットワークドライブ"
                    DrvTpStr(i) = "\\"
                Case System.IO.DriveType.NoRootDirectory
                    DriveType = "ルートディレクトリがない"
                    DrvTpStr(i) = "ANU"
                Case System.IO.DriveType.Ram
                    DriveType = "RAMディスク"
                    DrvTpStr(i) = "HDD"
                Case System.IO.DriveType.Removable
                    DriveType = "リムーバブルストレージデバイスフロッピーディスクドライブ、USBフラッシュドライブなど"
                    DrvTpStr(i) = "USB"
                Case System.IO.DriveType.Unknown
                    DriveType = "不明"
                    DrvTpStr(i) = "ANU"
            End Select

            ' A root that cannot be reached is marked NG and its serial is never queried, so the
            ' WMI call runs only for accessible roots.
            If System.IO.Directory.Exists(DrvNｍStr(i)) = False Then
                DrvOkStr(i) = "NG"
            Else
                DrvOkStr(i) = "OK"
                ' Win32_LogicalDisk is keyed by the device ID without a backslash, so "C:\"
                ' becomes "C:".
                Dim objDiskClass As New System.Management.ManagementObject("Win32_LogicalDisk=""" & Left(DrvNｍStr(i), 2) & """")
                objDiskClass.Get()
                DrvSnStr(i) = objDiskClass.Properties("VolumeSerialNumber").Value

            End If
        Next i
        Form2メッセージ.Close()
    End Sub
    ''' <summary>
    ''' Leaves all four arrays Nothing; BolSnSer and DoraivSer read their Length, so they need an
    ''' instance from the other constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' "d:\x\y.txt" is upper-cased, its first letter gives "D:\", and that entry's serial is
    ''' returned. A leading backslash returns "Network", an unknown letter returns "", and a drive
    ''' marked NG returns its unset serial.
    ''' </summary>
    Public Function BolSnSer(ByVal strS As String) As String
        Dim i As Integer
        Dim strS2 As String

        BolSnSer = ""
        strS2 = strS.ToUpper
        If Left(strS, 1) = "\" Then
            BolSnSer = "Network"
        Else
            For i = 0 To DrvNｍStr.Length - 1
                If Left(strS2, 1) & ":\" = DrvNｍStr(i).ToUpper Then
                    BolSnSer = DrvSnStr(i)
                    Exit For
                End If
            Next i
        End If
    End Function

    ''' <summary>
    ''' Inverse of BolSnSer: the trimmed serial's first matching drive gives, for example, "D:" with
    ''' no trailing backslash; "Network" maps to "\\" and no match returns "".
    ''' </summary>
    Public Function DoraivSer(ByVal strS As String) As String
        Dim i As Integer

        DoraivSer = ""
        strS = Trim(strS)
        If strS = "Network" Then
            DoraivSer = "\\"
        Else
            For i = 0 To DrvSnStr.Length - 1
                If strS = DrvSnStr(i) Then
                    DoraivSer = Left(DrvNｍStr(i), 1) & ":"
                    Exit For
                End If
            Next i
        End If
    End Function


    ''' <summary>
    ''' strVSN is a serial as BolSnSer returns it, strFDA the folder below the drive or a full
    ''' network path, strFNM an optional file name, and strSBM a label used only in messages. A
    ''' serial found on drive E with strFDA "\Docs" gives "E:\Docs".
    ''' </summary>
    Public Sub Hiraku(ByVal strFNM As String, ByVal strVSN As String, ByVal strFDA As String, ByVal strSBM As String)
        Dim strDA As String
        Dim drvnm$
        Try
            drvnm = DoraivSer(strVSN)
            If drvnm = "" Then
                MessageBox.Show("識別名 「" & strSBM & "」" & vbCr & "ボリュームシリアル番号 「" & strVSN & "」" & vbCr & vbCr & _
                                "該当ドライブを接続し、やり直して下さい。", _
                                "ドライブが接続されていません。", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                Exit Sub
            ElseIf drvnm = "\\" Then
                Console.WriteLine("コンピュータは、ネットワークに……")
                If My.Computer.Network.IsAvailable() Then
                    'ネットワークに接続している場合
                Else
                    'ネットワークに接続していない場合
                    MessageBox.Show("識別名 「" & strSBM & "」" & vbCr & "ボリュームシリアル番号「" & strVSN & "」" & vbCr & vbCr & _
                                    "ネットワークに接続し、やり直して下さい。", _
                                    "ネットワークに接続されていません。", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                strDA = strFDA
                If System.IO.Directory.Exists(strDA) = False Then
                    MessageBox.Show("識別名 「" & strSBM & "」" & vbCr & "ボリュームシリアル番号「" & strVSN & "」" & vbCr & "フォルダ「" & strDA & "」" & vbCr & vbCr & _
                                    "接続されていません　又は、フォルダが存在しません。" & vbCr & _
                                    "(フォルダやファイルの追加や削除をした場合は、該当する 識別名を「識別名の修正」で再登録して下さい)", _
                                    "接続されていません　又は、フォルダが存在しません。", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' Cleared so the concatenation below leaves the network path unchanged and its
                ' check simply repeats.
                drvnm = ""
            End If

            strDA = drvnm & strFDA
            If System.IO.Directory.Exists(strDA) = False Then
                MessageBox.Show("識別名 「" & strSBM & "」" & vbCr & _
                                "ボリュームシリアル番号「" & strVSN & "」" & vbCr & vbCr & _
                                "フォルダ 「" & strDA & "」 が存在しません。" & vbCr & _
                                "(フォルダやファイルの追加や削除をした場合は、該当する 識別名を「識別名の修正」で再登録して下さい)", _
                                "フォルダが存在しません。", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If strFNM = "" Then
                ' /root opens Explorer rooted at the folder; /select below opens the containing
                ' folder with the file highlighted.
                System.Diagnostics.Process.Start("EXPLORER.EXE", "/root,""" & strDA & """")
            Else
                ' Ensures a separator between folder and file name, for the check and the /select argument.
                If strDA.Substring(strDA.Length - 1, 1) <> "\" Then
                    strDA = strDA & "\"
                End If
                If System.IO.File.Exists(strDA & strFNM) = True And Not strFNM = "" Then

                Else
                    MessageBox.Show("識別名 「" & strSBM & "」" & vbCr & _
                                    "ボリュームシリアル番号「" & strVSN & "」" & vbCr & _
                                    "フォルダ「" & strDA & "」" & vbCr & vbCr & _
                                    "ファイル 「" & strFNM & "」 が存在しません。" & vbCr & _
                                    "(フォルダやファイルの追加や削除をした場合は、該当する 識別名を「識別名の修正」で再登録して下さい)", _
                                    "ファイルが存在しません。", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                System.Diagnostics.Process.Start("EXPLORER.EXE", "/select,""" & strDA & strFNM & """")
            End If
        Catch ex As Exception
            ' Any exception from the checks or from starting Explorer ends the method with no
            ' message.
            Err.Clear()
        End Try
    End Sub


#Region " IDisposable Support "
    ''' <summary>
    ''' Set by the first Dispose call; no resources are released, so disposing only records the
    ''' state.
    ''' </summary>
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
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region


End Class
