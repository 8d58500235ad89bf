Imports CfFlKanri

''' <summary>
''' Joins the UI collection, so it runs unparallelized alongside the other tests and shares their
''' shutdown fixture.
''' </summary>
<Collection("UI")>
Public Class HashTests
    <Fact>
    Sub KnownContentGivesItsCrc32Md5AndSha1()
        File.WriteAllText("/tmp/cfkt-hello.txt", "hello")
        Dim crc As String = "", md5 As String = "", sha1 As String = "", er As Boolean
        ' The test expects the constructor to fill the variables passed in and to leave er False.
        Dim h As New ClassSHA1MD5CRC32("/tmp/cfkt-hello.txt", crc, md5, sha1, er)
        Assert.False(er)
        ' Expected values are lowercase hex digests of the five bytes "hello", which WriteAllText
        ' writes without a byte-order mark.
        Assert.Equal("3610a686", crc)
        Assert.Equal("5d41402abc4b2a76b9719d911017c592", md5)
        Assert.Equal("aaf4c61ddcc5e8a2dabede0f3b482cd9aea9434d", sha1)
    End Sub
End Class
