''' <summary>
''' CRC-32 (IEEE) of a stream, as ClassSHA1MD5CRC32 reads it: four bytes, most significant first.
''' </summary>
Public Class ClassCRC32
    Private Shared CrcTable() As UInteger = MakeTable()

    Private Shared Function MakeTable() As UInteger()
        Dim t(255) As UInteger
        For n As UInteger = 0 To 255
            Dim c As UInteger = n
            For k As Integer = 1 To 8
                ' Builds the reflected table for polynomial EDB88320: each byte is shifted right
                ' eight times, and the polynomial is XORed in whenever a 1 bit drops out.
                If (c And 1UI) <> 0 Then c = &HEDB88320UI Xor (c >> 1) Else c = c >> 1
            Next
            t(n) = c
        Next
        Return t
    End Function

    Public Function ComputeHash(ByVal inputStream As System.IO.Stream) As Byte()
        Dim crc As UInteger = &HFFFFFFFFUI
        Dim buf(65535) As Byte
        Dim n As Integer = inputStream.Read(buf, 0, buf.Length)
        Do While n > 0
            For i As Integer = 0 To n - 1
                ' The low byte of crc XOR the input byte picks the table entry, which stands in
                ' for the eight bits shifted out.
                crc = CrcTable(CInt((crc Xor buf(i)) And &HFFUI)) Xor (crc >> 8)
            Next
            n = inputStream.Read(buf, 0, buf.Length)
        Loop
        ' With the all-ones preset and this final inversion, an empty stream gives four zero
        ' bytes.
        crc = crc Xor &HFFFFFFFFUI
        Return New Byte() {CByte(crc >> 24), CByte((crc >> 16) And &HFFUI), CByte((crc >> 8) And &HFFUI), CByte(crc And &HFFUI)}
    End Function
End Class
