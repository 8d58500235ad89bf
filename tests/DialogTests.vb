Imports CfFlKanri

''' <summary>
''' The dialogs the main window opens, used as a person would, and the host programs they reach.
''' </summary>
<Collection("UI")>
Public Class DialogTests

    <Fact>
    Sub APreviewedFileOpensInExplorerWithItsFullPath()
        Dim f As Form1 = Kidou()
        ' n is the number of Explorer entries that exist before the test acts. The final assertion
        ' skips those n and checks only the two entries this test adds.
        Dim n As Integer = Explorer(0).Length
        Dim Sakigo As String = ""
        Tokini("Form抽出確認＿ファイル名", Sub(k As Form抽出確認＿ファイル名)
                                            ' The grid's row order is not fixed, so the names are
                                            ' sorted before comparing. For the same reason, the
                                            ' double-click below finds b.txt by its index.
                                            Assert.Equal({"a.txt", "b.txt"}, Retu(k.DataGridView1, 0).OrderBy(Function(x) x).ToArray)
                                            DoubleClick(k.DataGridView1, Array.IndexOf(Retu(k.DataGridView1, 0), "b.txt"))
                                            ' Enter on the last row, where the grid cannot move down, opens that row's file.
                                            k.DataGridView1.Focus()
                                            ' With two files, row 1 is the last row. Whichever
                                            ' file sits there is saved in Sakigo, so the second
                                            ' expected argument can name it.
                                            k.DataGridView1.CurrentCell = k.DataGridView1(0, 1)
                                            Sakigo = k.DataGridView1(0, 1).Value
                                            ' Enter is given both as the grid's preview key and as
                                            ' the form's key press. The Explorer entry it adds is
                                            ' checked at the end.
                                            Kii(k.DataGridView1, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.Enter))
                                            Kii(k, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Enter)))
                                            k.Close()
                                        End Sub, Function(k As Form抽出確認＿ファイル名) k.DataGridView1.Enabled)
        Kotaeru(DialogResult.Yes)
        UI(Sub()
               f.TabControl1.SelectedTab = f.TabPage2
               ' Each pair after the folder name is a file name and its text. The expected paths
               ' below sit under \tmp\cfkt\pre.
               f.TextBox2.Text = Folder("pre", "a.txt", "1", "b.txt", "2")
               f.ButtonKakunin.PerformClick()
           End Sub)
        ' Two entries are expected in order: first the double-click on b.txt, then Enter on row 1.
        ' Each is "/select," followed by the full path with a single leading backslash.
        Assert.Equal({"/select,\tmp\cfkt\pre\b.txt", "/select,\tmp\cfkt\pre\" & Sakigo}, Explorer(n + 2).Skip(n).ToArray)
    End Sub

    <Fact>
    Sub APreviewSearchKeepsTheHiddenColumnsHiddenAndPutsTheMatchOnTop()
        Dim f As Form1 = Kidou()
        Tokini("Form抽出確認＿ファイル名", Sub(k As Form抽出確認＿ファイル名)
                                            ' This search handler is set up inside the preview
                                            ' handler, so it serves the search that the preview's
                                            ' own menu opens just below.
                                            Tokini("Form1検索", Sub(s As Form1検索)
                                                                  s.TextBox1.Text = "doc"
                                                                  s.Button1.PerformClick()
                                                              End Sub)
                                            k.検索ToolStripMenuItem.PerformClick()
                                            ' b.doc is the only name containing "doc", so it must
                                            ' reach row 0 whatever order the rows had.
                                            Assert.Equal("b.doc", k.DataGridView1(0, 0).Value)
                                            ' Of the seven columns, the first four stay visible
                                            ' and the last three stay hidden; searching must not
                                            ' show them.
                                            Assert.Equal({True, True, True, True, False, False, False}, k.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Visible).ToArray)
                                            k.Close()
                                        End Sub, Function(k As Form抽出確認＿ファイル名) k.DataGridView1.Enabled)
        UI(Sub()
               f.TabControl1.SelectedTab = f.TabPage2
               f.TextBox2.Text = Folder("pse", "a.txt", "1", "c.txt", "3", "b.doc", "2")
               f.ButtonKakunin.PerformClick()
           End Sub)
    End Sub

    <Fact>
    Sub ExcelExportWritesTheChosenColumnsInTheirOrder()
        Dim f As Form1 = Kidou()
        ' The texts "hello" and "bb" give the sizes 5 and 2 and the CRC32 values asserted at the
        ' end.
        Touroku(f, "表", "s", Folder("xls", "a.txt", "hello", "b.txt", "bb"))
        ' Both files are removed first, so the read below cannot pick up a list left from another
        ' run.
        File.Delete(f.SagyuDir & "EXCEL出力.txt")
        File.Delete("/tmp/cfkt/list.xls")
        Tokini("Form一覧表", Sub(k As Form一覧表)
                              For i As Integer = 0 To k.DataGridView1.Rows.Count - 1
                                  ' Column 2 holds the field's name. Every row gets column 1 set,
                                  ' but it is true only for ファイル名, CRC32 and サイズ(Byte).
                                  k.DataGridView1(1, i).Value = {"ファイル名", "CRC32", "サイズ(Byte)"}.Contains(k.DataGridView1(2, i).Value)
                              Next
                              ' The header expected below starts with 名前 where ファイル名 would be, so
                              ' column 3 of row 1 gives that field's printed name.
                              k.DataGridView1(3, 1).Value = "名前"
                              k.TextBoxSYTU.Text = "/tmp/cfkt/list.xls"
                              k.ButtonSTART.PerformClick()
                          End Sub)
        UI(Sub() f.EXCELToolStripMenuItem.PerformClick())
        Dim rows() As String = File.ReadAllLines("/tmp/cfkt/list.xls")
        ' The columns come in the grid's row order (ファイル名, サイズ(Byte), CRC32), not in the order of
        ' the list above.
        Assert.Equal("名前" & vbTab & "サイズ(Byte)" & vbTab & "CRC32", rows(0))
        ' The rows are sorted because file order is not fixed. "hello" is 5 bytes with CRC32
        ' 3610a686, and "bb" is 2 bytes with b5ae1bae.
        Assert.Equal({"a.txt" & vbTab & "5" & vbTab & "3610a686", "b.txt" & vbTab & "2" & vbTab & "b5ae1bae"}, rows.Skip(1).OrderBy(Function(x) x).ToArray)
    End Sub

    <Fact>
    Sub TheLayoutGridsKeysMoveRowByRow()
        Dim f As Form1 = Kidou()
        Tokini("Form一覧表", Sub(k As Form一覧表)
                              k.DataGridView1.Focus()
                              k.DataGridView1.CurrentCell = k.DataGridView1(3, 0)
                              ' From row 0, the keys Down, Down, Up, Down go to rows 1, 2, 1, 2,
                              ' so each key moves exactly one row.
                              Osu(k, Keys.Down, Keys.Down, Keys.Up, Keys.Down)
                              Assert.Equal(2, k.DataGridView1.CurrentCell.RowIndex)
                              k.Close()
                          End Sub)
        UI(Sub() f.CSVToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Sub BackupLeavesABakAndACompactedDatabaseAndRestoreBringsItBack()
        Dim f As Form1 = Kidou()
        Touroku(f, "K", "s", Folder("bak", "a.txt", "1"))
        ' Six older backups: the oldest two go, so that five are kept.
        Dim old() As String = Enumerable.Range(1, 6).Select(Function(d) "CfFlKanri_2020年01月0" & d & "日00時00分00秒.bak").ToArray
        ' Each old backup name is paired with an empty text, so the folder starts with the six
        ' dated files.
        Folder("backup", old.SelectMany(Function(x) {x, ""}).ToArray)
        Tokini("FormBackUp", Sub(b As FormBackUp)
                               b.TextBoxSYTU.Text = "/tmp/cfkt/backup"
                               b.ButtonSTART.PerformClick()
                           End Sub)
        Kotaeru(DialogResult.OK)
        UI(Sub() f.バックアップToolStripMenuItem.PerformClick())
        ' Only files matching the backup pattern count. Removing the six old names leaves the one
        ' file this run wrote.
        Dim bak() As String = Directory.GetFiles("/tmp/cfkt/backup", "CfFlKanri_*.bak").Select(Function(x) Path.GetFileName(x)).Except(old).ToArray
        Assert.Single(bak)
        ' The folder ends with the 03 to 06 backups plus the new one. The oldest two, 01 and 02,
        ' are gone, and five remain.
        Assert.Equal(old.Skip(2).Concat(bak).OrderBy(Function(x) x), Directory.GetFiles("/tmp/cfkt/backup").Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
        ' No CfFlKanri_S.mdb may be left beside the program once the backup is done.
        Assert.False(File.Exists(Application.StartupPath & "/CfFlKanri_S.mdb"))
        Kotaeru(DialogResult.Yes)
        UI(Sub()
               ' Deleting the only kanri empties the list, so anything shown after the restore
               ' must come from the backup.
               f.ButtonKanriDel.PerformClick()
               Assert.Equal(0, f.ComboBox1.Items.Count)
           End Sub)
        ' A file not named as a backup is refused, whatever its folder.
        File.Copy("/tmp/cfkt/backup/" & bak(0), "/tmp/cfkt/other.bak", True)
        Tokini("FormBackUp", Sub(b As FormBackUp)
                               b.TextBoxSYTU.Text = "/tmp/cfkt/other.bak"
                               ' Within the same dialog handler, the first restore is tried on
                               ' other.bak and the second on the real backup.
                               b.ButtonR.PerformClick()
                               b.TextBoxSYTU.Text = "/tmp/cfkt/backup/" & bak(0)
                               b.ButtonR.PerformClick()
                           End Sub)
        ' Cleared here so that Kiita(0) below is the first entry from the restore steps.
        Kiita.Clear()
        Kotaeru(DialogResult.OK, DialogResult.Yes, DialogResult.OK)
        UI(Sub()
               f.復元ToolStripMenuItem.PerformClick()
               ' The refusal is checked first. The kanri list and the grid then show K and a.txt
               ' as they were at backup time.
               Assert.Equal("バックアップファイルではありません。", Kiita(0))
               Assert.Equal({"K"}, f.ComboBox1.Items.Cast(Of String).ToArray)
               Assert.Equal({"a.txt"}, Retu(f.DataGridView1, 1))
           End Sub)
    End Sub

    <Fact>
    Sub TheBackupFolderOpensInExplorer()
        Dim f As Form1 = Kidou()
        Folder("bko")
        Dim n As Integer = Explorer(0).Length
        Tokini("FormBackUp", Sub(b As FormBackUp)
                               ' The path is typed with a leading "\\". The Explorer entry checked
                               ' below starts "/root," with a single backslash.
                               b.TextBoxSYTU.Text = "\\tmp\cfkt\bko"
                               b.Button1.PerformClick()
                               b.Close()
                           End Sub)
        UI(Sub() f.バックアップToolStripMenuItem.PerformClick())
        Assert.Equal("/root,\tmp\cfkt\bko", Explorer(n + 1).Last)
    End Sub

    <Fact>
    Sub DrivesAreListedWithASerialThatMapsBackToTheDrive()
        Dim d As ClassDrvChk = Nothing
        ' A single empty name and an empty array both yield "/" as the only drive here.
        UI(Sub() d = New ClassDrvChk(New String() {""}))
        Assert.Equal({"/"}, d.DrvNｍStr)
        UI(Sub() d = New ClassDrvChk(New String() {}))
        Assert.Equal({"/"}, d.DrvNｍStr)
        ' The serial is eight uppercase hex digits, and DoraivSer maps it back to the drive name
        ' followed by a colon.
        Assert.Matches("^[0-9A-F]{8}$", d.DrvSnStr(0))
        Assert.Equal("/:", d.DoraivSer(d.DrvSnStr(0)))
        ' A UNC path maps to the serial "Network", and "Network" maps back to "\\".
        Assert.Equal("Network", d.BolSnSer("\\server\share"))
        Assert.Equal("\\", d.DoraivSer("Network"))
    End Sub

End Class
