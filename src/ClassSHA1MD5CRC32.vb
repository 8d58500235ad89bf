' Computes MD5, SHA-1 and CRC-32 digests of one file in a single constructor call and returns each
' as a lowercase hex string through ByRef arguments, together with an error flag. The file is
' opened once, and the same stream is rewound before each digest. DoEvents runs between steps so
' the UI stays responsive. Failures are reported in message boxes: ErrFg tells the caller whether
' to stop, while empty strings mean no digest was produced.
Imports System
Imports System.IO
Imports System.Security.Cryptography
Public Class ClassSHA1MD5CRC32 : Implements IDisposable

    Public Sub New()
    End Sub
    Public Sub New(ByVal fileName As String, _
                   ByRef strCRC32 As String, _
                   ByRef strMD5 As String, _
                   ByRef strSH1 As String, _
                   ByRef ErrFg As Boolean)
        Dim R As DialogResult
        ' SHA1CryptoServiceProviderオブジェクトの作成

        Dim sha1 As SHA1CryptoServiceProvider
        Dim md5 As MD5CryptoServiceProvider
        Dim sh1val As Byte()
        Dim md5val As Byte()


        ' All outputs start empty and ErrFg False, so a ".lnk" name (matched case-sensitively) or
        ' a missing file returns three empty strings without error.
        ErrFg = False

        strMD5 = ""
        strSH1 = ""
        strCRC32 = ""
        If Right(fileName, 4) = ".lnk" Then Exit Sub

        Dim bolExists As Boolean

        Try
            bolExists = System.IO.File.Exists(fileName)
        Catch ex As Exception
            MessageBox.Show(fileName & vbCr & vbCr & _
                            " の 存在確認時にエラーが発生しました。" & vbCr & _
                            "エラー番号 = " & Err.Number & vbCr & _
                            "エラーメッセージ = " & Err.Description, _
                            "[ハッシュ値を計算]", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Err.Clear()
            ' An exception while checking existence sets ErrFg; answering No below is the only
            ' other way it gets set.
            ErrFg = True
            Exit Sub
        End Try

        If bolExists = True Then

            Try
                'FileStreamオブジェクトを開く
                Using fs As New FileStream( _
                    fileName, FileMode.Open, FileAccess.Read)

                    '計算する
                    md5 = New MD5CryptoServiceProvider
                    ' ComputeHash reads the stream to its end, which is why the position is reset
                    ' before each later digest; without the reset the next digest would cover zero
                    ' bytes.
                    md5val = md5.ComputeHash(fs)
                    'リソースを解放する
                    md5.Clear()
                    ' BitConverter gives text like "AB-01"; lowering and removing hyphens turns
                    ' the bytes AB 01 into "ab01".
                    strMD5 = System.BitConverter.ToString(md5val).ToLower.Replace("-", "")
                    System.Windows.Forms.Application.DoEvents()

                    'FileStreamの位置をもとに戻す
                    fs.Position = 0

                    '計算する
                    sha1 = New SHA1CryptoServiceProvider
                    sh1val = sha1.ComputeHash(fs)
                    'リソースを解放する
                    sha1.Clear()
                    strSH1 = System.BitConverter.ToString(sh1val).ToLower.Replace("-", "")
                    System.Windows.Forms.Application.DoEvents()


                    'FileStreamの位置をもとに戻す
                    fs.Position = 0
                    'CRC-32ハッシュ値を計算する
                    Dim crc As New ClassCRC32
                    'バイトごとに16進数文字列にする
                    Dim s As String = String.Empty
                    ' Each byte of the ClassCRC32 result becomes two hex digits, matching the
                    ' format of the other two strings.
                    For Each n As Byte In crc.ComputeHash(fs)
                        s += n.ToString("x2").ToLower()
                    Next

                    '挿入するレコードのデータを設定
                    strCRC32 = s
                    System.Windows.Forms.Application.DoEvents()
                    fs.Close()
                End Using
            Catch exs As Exception
                R = MessageBox.Show(fileName & vbCr & " ファイルのハッシュ値 計算時にエラーが発生しました。" & vbCr & _
                                    "エラー番号 = " & Err.Number & vbCr & _
                                    "エラーメッセージ = " & Err.Description & vbCr & _
                                    "処理を続行しますか？", _
                                    "エラーが発生しました処理を続行しますか？", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2)
                Err.Clear()
                ' No is the default button; choosing it sets ErrFg and returns before the clearing
                ' below, so any digest already computed stays in its output.
                If R = DialogResult.No Then
                    ErrFg = True
                    Exit Sub
                End If
                ' On Yes all three outputs are emptied and ErrFg stays False, so the caller
                ' carries on with no digests for this file.
                strMD5 = ""
                strSH1 = ""
                strCRC32 = ""
                System.Windows.Forms.Application.DoEvents()
            End Try
        End If
    End Sub

#Region " IDisposable Support "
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
