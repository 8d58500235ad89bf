' Stand-in for WMI (System.Management.ManagementObject), which Mono lacks: a Win32_LogicalDisk gives
' the serial of that volume here, its file-system id as eight hex digits.
Namespace Global.System.Management

    Public Class ManagementObject
        Private Path As String
        Public ReadOnly Properties As New Collections.Generic.Dictionary(Of String, PropertyData)

        Public Sub New(ByVal path As String)
            Me.Path = Text.RegularExpressions.Regex.Match(path, """(.*)""").Groups(1).Value
        End Sub

        Public Sub [Get]()
            Dim p As New Diagnostics.Process
            p.StartInfo = New Diagnostics.ProcessStartInfo("stat", "-f -c %i """ & Path & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            p.Start()
            Properties("VolumeSerialNumber") = New PropertyData With {.Value = Right("0000000" & p.StandardOutput.ReadToEnd().Trim(), 8).ToUpper()}
            p.WaitForExit()
        End Sub
    End Class

    Public Class PropertyData
        Public Value As Object
    End Class

End Namespace
