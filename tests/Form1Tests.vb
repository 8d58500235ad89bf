Imports CfFlKanri

''' <summary>
''' The jobs of the main window, each done as a person would: through its boxes, buttons and menus.
''' </summary>
<Collection("UI")>
Public Class Form1Tests

    <Fact>
    Sub StartListsTheKanriSelectsTheLastChosenAndShowsItsFiles()
        Dim f As Form1 = Kidou()
        Touroku(f, "A", "x", Folder("st1", "a.txt", "1"))
        Touroku(f, "B", "y", Folder("st2", "b.txt", "2"))
        ' A is selected before the restart, so the new window must show A even though B was
        ' registered last.
        UI(Sub() f.ComboBox1.SelectedIndex = 0)
        f = Kidou(True)
        UI(Sub()
               Assert.Equal({"A", "B"}, f.ComboBox1.Items.Cast(Of String).ToArray)
               Assert.Equal("A", f.LabelMOTO.Text)
               Assert.Equal({"a.txt"}, Retu(f.DataGridView1, 1))
           End Sub)
    End Sub

    <Fact>
    Sub KanriAreAddedAndDeletedWithTheirSikibetu()
        Dim f As Form1 = Kidou()
        Touroku(f, "A", "x", Folder("kd1", "a.txt", "1"))
        Touroku(f, "B", "y", Folder("kd2", "b.txt", "2"))
        Kotaeru(DialogResult.Yes)
        UI(Sub()
               ' B was registered last and is the current kanri, so the delete removes B.
               Assert.Equal("B", f.LabelMOTO.Text)
               f.ButtonKanriDel.PerformClick()
               Assert.Equal({"A"}, f.ComboBox1.Items.Cast(Of String).ToArray)
               Assert.Equal({"a.txt"}, Retu(f.DataGridView1, 1))
               ' Only A's single 識別名 is left in ComboBox2.
               Assert.Equal(1, f.ComboBox2.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Sub KanriAndSikibetuOrderIsChangedThroughFormHyoujijyun()
        Dim f As Form1 = Kidou()
        Touroku(f, "A", "x", Folder("jy1", "a.txt", "1"))
        Touroku(f, "B", "y", Folder("jy2", "b.txt", "2"))
        ' The same dialog steps run twice: once for the kanri order and once for the 識別名 order.
        For Each menu As ToolStripMenuItem In {f.管理名表示順ToolStripMenuItem, f.識別名表示順ToolStripMenuItem}
            Tokini("Form表示順", Sub(h As Form表示順)
                                     h.DataGridView1.Focus()
                                     h.DataGridView1.CurrentCell = h.DataGridView1(2, 0)
                                     h.Button2.Focus()
                                     ' With rows A and B, choosing row 0 and pressing Button2
                                     ' gives B, A. So Button2 moves the chosen row down one place.
                                     h.Button2.PerformClick()
                                     h.ButtonSTART.PerformClick()
                                 End Sub)
            Kotaeru(DialogResult.OK)
            UI(Sub() menu.PerformClick())
        Next
        UI(Sub()
               Assert.Equal({"B", "A"}, f.ComboBox1.Items.Cast(Of String).ToArray)
               ' Each ComboBox2 item carries its 識別名 from character 80 on. Reading y before x
               ' shows that the 識別名 order changed too.
               Assert.Equal({"y", "x"}, Array.ConvertAll(f.ComboBox2.Items.Cast(Of String).ToArray, Function(i) i.Substring(12 + 68)))
           End Sub)
    End Sub

    <Fact>
    Sub TheOrderDialogsKeysMoveRowByRowAndItsButtonsMoveTheRowLeftHighlighted()
        Dim f As Form1 = Kidou()
        Touroku(f, "A", "x", Folder("ky1", "a.txt", "1"))
        Touroku(f, "B", "y", Folder("ky2", "b.txt", "2"))
        Touroku(f, "C", "z", Folder("ky3", "c.txt", "3"))
        Tokini("Form表示順", Sub(h As Form表示順)
                                 h.DataGridView1.Focus()
                                 h.DataGridView1.CurrentCell = h.DataGridView1(2, 0)
                                 ' From row 0, the keys Down, Down, Up, Up go to rows 1, 2, 1, 0.
                                 ' Two more Downs then reach row 2, which is C.
                                 Osu(h, Keys.Down, Keys.Down, Keys.Up, Keys.Up)
                                 Assert.Equal(0, h.DataGridView1.CurrentCell.RowIndex)
                                 Osu(h, Keys.Down, Keys.Down)
                                 Assert.Equal(2, h.DataGridView1.CurrentCell.RowIndex)
                                 ' C goes up once; back in the grid and out again, it goes up once more.
                                 h.Button1.Focus()
                                 h.Button1.PerformClick()
                                 h.DataGridView1.Focus()
                                 h.Button1.Focus()
                                 h.Button1.PerformClick()
                                 h.ButtonSTART.PerformClick()
                             End Sub)
        Kotaeru(DialogResult.OK)
        UI(Sub()
               f.管理名表示順ToolStripMenuItem.PerformClick()
               ' A, B, C becomes A, C, B after the first click and C, A, B after the second, so C
               ' stayed chosen between the clicks.
               Assert.Equal({"C", "A", "B"}, f.ComboBox1.Items.Cast(Of String).ToArray)
           End Sub)
    End Sub

    <Fact>
    Sub RegisteringAFolderListsItsFilesWithHashesFoldersAndSerial()
        Dim f As Form1 = Kidou()
        ' sub/b.txt is in a subfolder and CheckBox1 is left clear, so only a.txt is listed. The
        ' trailing line break adds no second folder.
        Touroku(f, "写真", "旅行", Folder("reg", "a.txt", "hello", "sub/b.txt", "bb") & vbCrLf)
        UI(Sub()
               Assert.Equal({"a.txt"}, Retu(f.DataGridView1, 1))
               ' These are the values for the text "hello": CRC32, MD5 and SHA1 in columns 6 to 8,
               ' the serial "Network" in column 9, the folder in column 10, and the 識別名 in column
               ' 14.
               Assert.Equal({"3610a686", "5d41402abc4b2a76b9719d911017c592", "aaf40e01f8eed951450a0f0eed863ee7da55902b", "Network", "\\tmp\cfkt\reg\", "旅行"},
                            {f.DataGridView1(6, 0).Value, f.DataGridView1(7, 0).Value, f.DataGridView1(8, 0).Value, f.DataGridView1(9, 0).Value, f.DataGridView1(10, 0).Value, f.DataGridView1(14, 0).Value})
               ' Column 4 is the size in bytes as text: 5 for "hello".
               Assert.Equal("5", f.DataGridView1(4, 0).Value)
               ' Column 5 is the file's last write time in the "G" format.
               Assert.Equal(File.GetLastWriteTime("/tmp/cfkt/reg/a.txt").ToString("G"), f.DataGridView1(5, 0).Value)
               ' Each ListBox2 item is the serial padded to 12 characters ("Network" plus five
               ' spaces), followed by the folder.
               Assert.Equal({"Network     \\tmp\cfkt\reg\"}, f.ListBox2.Items.Cast(Of String).ToArray)
               Assert.Equal({"a.txt"}, Retu(f.DataGridView2, 1))
               ' BackupSW is set by the registration; the last test in this file relies on it when
               ' the window closes.
               Assert.True(f.BackupSW)
           End Sub)
    End Sub

    <Fact>
    Sub AMissingFolderIsRefusedAndNothingIsStored()
        Dim f As Form1 = Kidou()
        Kotaeru(DialogResult.OK)
        ' The folder named here is never created, so the registration finds nothing there.
        Touroku(f, "K", "s", "\\tmp\cfkt\nowhere")
        UI(Sub()
               ' This is the only Kiita entry. No 識別名 is listed, and ButtonCyudan is disabled.
               Assert.Equal({"[新規登録(&T)]"}, Kiita.ToArray)
               Assert.Equal(0, f.ComboBox2.Items.Count)
               Assert.False(f.ButtonCyudan.Enabled)
           End Sub)
    End Sub

    <Fact>
    Sub AFileThatCannotBeHashedIsSkippedAndTheFilesAfterItAreStored()
        Dim f As Form1 = Kidou()
        ' /proc/self/mem cannot be read from its start, as a locked file cannot.
        Dim bad As String = Folder("hs1")
        ' mem.bin in hs1 links to /proc/self/mem, so the only file in hs1 cannot be hashed.
        Process.Start("ln", "-s /proc/self/mem /tmp/cfkt/hs1/mem.bin").WaitForExit()
        Dim good As String = Folder("hs2", "a.txt", "1")
        Dim HashErr() As String = {"エラーが発生しました処理を続行しますか？"}
        ' Answering No to the error drops mem.bin, and registration goes on to hs2, whose a.txt is
        ' stored.
        Kotaeru(DialogResult.No)
        ' Two folders are given, one per line, with the failing one first.
        Touroku(f, "K", "s", bad & vbCrLf & good)
        UI(Sub()
               Assert.Equal(HashErr, Kiita.ToArray)
               Assert.Equal({"a.txt"}, Retu(f.DataGridView1, 1))
           End Sub)
        ' A 識別名 whose only file was skipped has no paths; the duplicate list still shows the others.
        Kiita.Clear()
        Kotaeru(DialogResult.No)
        Touroku(f, "", "t", bad)
        UI(Sub()
               f.TabControl1.SelectedTab = f.TabPage3
               f.ButtonJyufuku1.PerformClick()
               Assert.Equal(HashErr, Kiita.ToArray)
               ' Column 2 of the duplicate list is the file name, and only a.txt appears there.
               Assert.Equal({"a.txt"}, Retu(f.DataGridView3, 2))
           End Sub)
        ' Answered Yes, the file is stored with no hashes; re-registering tries it again and goes on.
        Kotaeru(DialogResult.Yes)
        Touroku(f, "", "u", bad)
        Kiita.Clear()
        Kotaeru(DialogResult.No)
        UI(Sub()
               f.ComboBox2.SelectedIndex = 0
               f.ButtonSyusei.PerformClick()
               Assert.Equal(HashErr, Kiita.ToArray)
               ' mem.bin was kept without hashes after the Yes, and it stays beside a.txt even
               ' after this No.
               Assert.Equal({"a.txt", "mem.bin"}, Retu(f.DataGridView1, 1).OrderBy(Function(x) x).ToArray)
           End Sub)
    End Sub

    <Fact>
    Sub SubfoldersAreRegisteredOnlyWhenAsked()
        Dim f As Form1 = Kidou()
        ' Set before registering, so the folder walk includes sub.
        UI(Sub() f.CheckBox1.Checked = True)
        Touroku(f, "K", "s", Folder("subf", "a.txt", "1", "sub/b.txt", "2"))
        UI(Sub()
               Assert.Equal({"a.txt", "b.txt"}, Retu(f.DataGridView1, 1).OrderBy(Function(x) x).ToArray)
               ' Each subfolder gets its own ListBox2 entry with the same serial.
               Assert.Equal({"Network     \\tmp\cfkt\subf\", "Network     \\tmp\cfkt\subf\sub\"}, f.ListBox2.Items.Cast(Of String).OrderBy(Function(x) x).ToArray)
           End Sub)
    End Sub

    <Fact>
    Sub ReRegisteringShowsAnAddedFileAndHashesOnlyNewOrChangedFiles()
        Dim f As Form1 = Kidou()
        Dim fd As String = Folder("rer", "a.txt", "1", "b.txt", "2")
        ' a.txt is dated a day back so that the check at the end can tell its stored time from the
        ' time of re-registration.
        File.SetLastWriteTime("/tmp/cfkt/rer/a.txt", Now.AddDays(-1))
        Touroku(f, "K", "s", fd)
        ' The row count of T4ファイル名 after the first registration, to compare with the count after
        ' re-registering.
        Dim T4Su As Integer = f.ClaDbSubs.RcSu("Select Count(*) From T4ファイル名", "T4ファイル名")
        File.WriteAllText("/tmp/cfkt/rer/c.txt", "3")
        ' c.txt is new, and b.txt now has a new time while keeping its text.
        File.SetLastWriteTime("/tmp/cfkt/rer/b.txt", Now.AddHours(1))
        UI(Sub()
               f.ComboBox2.SelectedIndex = 0
               f.ButtonSyusei.PerformClick()
               Assert.Equal({"a.txt", "b.txt", "c.txt"}, Retu(f.DataGridView1, 1).OrderBy(Function(x) x).ToArray)
               Assert.Equal(1, f.ComboBox2.Items.Count)
               ' Exactly two rows are added, one for c.txt and one for the changed b.txt; the
               ' unchanged a.txt adds none.
               Assert.Equal(T4Su + 2, f.ClaDbSubs.RcSu("Select Count(*) From T4ファイル名", "T4ファイル名"))
               ' A stored file with no hashes gets them again and keeps its own time.
               f.ClaDbSubs.DbCmmSQL("Update T4ファイル名 Set CRC32 = '', MD5 = '', SHA1 = ''")
               f.ButtonSyusei.PerformClick()
               Dim a As Integer = Array.IndexOf(Retu(f.DataGridView1, 1), "a.txt")
               ' 83dcefb7 is the CRC32 of a.txt's text "1". Its time is still the one set a day
               ' back.
               Assert.Equal({File.GetLastWriteTime("/tmp/cfkt/rer/a.txt").ToString("G"), "83dcefb7"}, {f.DataGridView1(5, a).Value, f.DataGridView1(6, a).Value})
           End Sub)
    End Sub

    <Fact>
    Sub DeletingTheSikibetuEmptiesTheList()
        Dim f As Form1 = Kidou()
        Touroku(f, "K", "s", Folder("del", "a.txt", "1"))
        Kotaeru(DialogResult.Yes)
        UI(Sub()
               f.ComboBox2.SelectedIndex = 0
               f.ButtonSakujyo.PerformClick()
               ' The file grid, the 識別名 list and the folder list are all left empty.
               Assert.Empty(Retu(f.DataGridView1, 1))
               Assert.Equal(0, f.ComboBox2.Items.Count)
               Assert.Equal(0, f.ListBox2.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Sub ABetumeiTypedInIsKeptAfterReload()
        Dim f As Form1 = Kidou()
        Touroku(f, "K", "s", Folder("bet", "a.txt", "1"))
        ' Column 2 takes the typed name. Kidou(True) then brings up a new window that must still
        ' show it.
        UI(Sub() f.DataGridView1(2, 0).Value = "別の名前")
        f = Kidou(True)
        UI(Sub() Assert.Equal("別の名前", f.DataGridView1(2, 0).Value))
    End Sub

    <Fact>
    Sub SearchAfterASortPutsTheMatchingFileOnTop()
        Dim f As Form1 = Kidou()
        Touroku(f, "K", "s", Folder("ser", "a.txt", "1", "Report.doc", "2", "z.txt", "3"))
        Tokini("Form1検索", Sub(k As Form1検索)
                              k.TextBox1.Text = "report"
                              ' With CheckBox1 cleared, the lowercase text "report" must still
                              ' find Report.doc.
                              k.CheckBox1.Checked = False
                              k.Button1.PerformClick()
                          End Sub)
        UI(Sub()
               ' As a click on the ファイル名 header does: the grid's order is no longer the table's.
               f.DataGridView1.Sort(f.DataGridView1.Columns(1), ComponentModel.ListSortDirection.Descending)
               f.検索ToolStripMenuItem.PerformClick()
               ' The match is on top, all three rows are kept, and column 0 stays hidden.
               Assert.Equal("Report.doc", f.DataGridView1(1, 0).Value)
               Assert.Equal(3, f.DataGridView1.Rows.Count)
               Assert.False(f.DataGridView1.Columns(0).Visible)
           End Sub)
    End Sub

    <Fact>
    Sub TheSizeHeaderSortsByNumberAndReversesOnASecondClick()
        Dim f As Form1 = Kidou()
        ' The sizes are 7, 5000, 60 and 800 bytes. Sorted as text, they would come out 5,000, 60,
        ' 7, 800.
        Touroku(f, "K", "s", Folder("siz", "a.txt", New String("x"c, 7), "b.txt", New String("x"c, 5000), "c.txt", New String("x"c, 60), "d.txt", New String("x"c, 800)))
        ' Calls the grid's protected header click for column 4 through reflection; row -1 is the
        ' header row.
        Dim Click As Action = Sub() GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DataGridView1, {New DataGridViewCellMouseEventArgs(4, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
        UI(Sub()
               Click()
               ' The sort is ascending by number, and 5,000 is shown with a thousands separator.
               ' The second click reverses the order.
               Assert.Equal({"7", "60", "800", "5,000"}, Retu(f.DataGridView1, 4))
               Click()
               Assert.Equal({"5,000", "800", "60", "7"}, Retu(f.DataGridView1, 4))
           End Sub)
    End Sub

    <Fact>
    Sub TheDuplicateListPutsEqualFilesSideBySide()
        Dim f As Form1 = Kidou()
        ' b.txt and c.txt share the same text, while a.txt differs.
        Touroku(f, "K", "s", Folder("dup", "b.txt", "same", "a.txt", "other", "c.txt", "same"))
        UI(Sub()
               f.TabControl1.SelectedTab = f.TabPage3
               f.ButtonJyufuku1.PerformClick()
               Dim h() As String = Retu(f.DataGridView3, 9)
               ' Column 9 must already be in ordinal order.
               Assert.Equal(h.OrderBy(Function(x) x, StringComparer.Ordinal).ToArray, h)
               ' Either the equal pair b.txt and c.txt is on top, so rows 0 and 1 match and row 0
               ' is not a.txt. Or a.txt is on top, so rows 0 and 1 differ.
               Assert.Equal(Retu(f.DataGridView3, 9)(0) = Retu(f.DataGridView3, 9)(1), Retu(f.DataGridView3, 2)(0) <> "a.txt")
               f.ButtonJyufuku2.PerformClick()
               ' ButtonJyufuku2 orders the same rows by file name.
               Assert.Equal({"a.txt", "b.txt", "c.txt"}, Retu(f.DataGridView3, 2))
           End Sub)
    End Sub

    <Fact>
    Sub OpeningARowAsksExplorerForItsFileInItsFolder()
        Dim f As Form1 = Kidou()
        Touroku(f, "K", "s", Folder("hir", "a.txt", "1"))
        ' n counts the Explorer entries before this test, so the checks below read only the
        ' entries this test adds.
        Dim n As Integer = Explorer(0).Length
        UI(Sub()
               f.TabControl1.SelectedTab = f.TabPage1
               DoubleClick(f.DataGridView1, 0)
           End Sub)
        ' Mono reads the arguments as a shell would, so the leading "\\" arrives as "\".
        Assert.Equal("/select,\tmp\cfkt\hir\a.txt", Explorer(n + 1).Last)
        ' Calling Hiraku directly with the row's file, serial, folder and 識別名 must add the same
        ' argument again.
        UI(Sub() Call New ClassDrvChk().Hiraku("a.txt", "Network", "\\tmp\cfkt\hir", "s"))
        Assert.Equal("/select,\tmp\cfkt\hir\a.txt", Explorer(n + 2).Last)
        ' Exactly two entries were added, one for each open.
        Assert.Equal(n + 2, Explorer(n + 2).Length)
    End Sub

    <Fact>
    Sub LeavingAfterAChangeOffersABackup()
        Dim f As Form1 = Kidou()
        Touroku(f, "K", "s", Folder("end", "a.txt", "1"))
        Kotaeru(DialogResult.No)
        UI(Sub() f.Close())
        ' Closing after a registration records exactly one Kiita entry, バックアップ, which is answered
        ' No here.
        Assert.Equal({"バックアップ"}, Kiita.ToArray)
    End Sub

End Class
