Imports System.Runtime.ExceptionServices
Imports CfFlKanri

''' <summary>
''' What the tests share: one UI thread that every form and database call runs on (the program's
''' default Form1 is kept per thread), an empty catalogue, test folders, and answers to the
''' program's message boxes.
''' </summary>
Module Hojo
    Private Hontai As Form
    Private Kotae As New Queue(Of DialogResult)
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public Kiita As New List(Of String)

    ''' <summary>Runs a on the UI thread; what it throws is thrown here.</summary>
    Sub UI(ByVal a As Action)
        If Hontai Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim t As New Threading.Thread(Sub()
                                              Hontai = New Form
                                              Dim h As IntPtr = Hontai.Handle
                                              Dim tm As New Timer With {.Interval = 200}
                                              AddHandler tm.Tick, AddressOf Kotaeru
                                              tm.Start()
                                              ready.Set()
                                              Application.Run()
                                          End Sub)
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End If
        Dim err As Exception = Nothing
        Hontai.Invoke(Sub()
                          Try
                              a()
                          Catch ex As Exception
                              err = ex
                          End Try
                      End Sub)
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>The next message boxes get these answers, in turn.</summary>
    Sub Kotaeru(ByVal ParamArray k() As DialogResult)
        Array.ForEach(k, AddressOf Kotae.Enqueue)
    End Sub

    Private Sub Kotaeru(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.GetType.Name = "MessageBoxForm" And Kotae.Count > 0 Then
                Kiita.Add(f.Text & ":" & String.Join(" ", Array.ConvertAll(f.Controls.Cast(Of Control).ToArray, Function(c) c.Text)))
                f.DialogResult = Kotae.Dequeue()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>An empty catalogue and a main window started anew on it, as the program starts.</summary>
    Function Kidou() As Form1
        Dim f As Form1 = Nothing
        UI(Sub()
               Global.CfFlKanri.My.MyProject.Forms.Form1 = Nothing
               Dim db As New Class共通＿DB
               For Each t As String In {"M管理名", "T1識別名", "T2パス", "T3フォルダ", "T4ファイル名"}
                   db.DbCmmSQL("Delete From " & t)
               Next
               f = Global.CfFlKanri.My.MyProject.Forms.Form1
               f.Show()
               f.BackupSW = False
           End Sub)
        Kiita.Clear()
        Return f
    End Function

    ''' <summary>A folder of files (name, text) under /tmp, and the network-style path the program takes for it.</summary>
    Function Folder(ByVal name As String, ByVal ParamArray files() As String) As String
        Dim d As String = "/tmp/cfkt/" & name
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        For i As Integer = 0 To files.Length - 1 Step 2
            Directory.CreateDirectory(Path.GetDirectoryName(d & "/" & files(i)))
            File.WriteAllText(d & "/" & files(i), files(i + 1))
        Next
        Return "\\tmp\cfkt\" & name
    End Function

    ''' <summary>Adds a 管理名 and registers a 識別名 for the folder under it, as a person would.</summary>
    Sub Touroku(ByVal f As Form1, ByVal kanri As String, ByVal sikibetu As String, ByVal fd As String)
        UI(Sub()
               If kanri <> "" Then
                   f.TextBoxKanri.Text = kanri
                   f.ButtonKanriAdd.PerformClick()
               End If
               f.ComboBox2.SelectedIndex = -1
               f.TextBox1.Text = sikibetu
               f.TextBox2.Text = fd
               f.ButtonTouroku.PerformClick()
           End Sub)
    End Sub

    ''' <summary>Column c of the grid, row by row.</summary>
    Function Retu(ByVal g As DataGridView, ByVal c As Integer) As String()
        Dim r As New List(Of String)
        For i As Integer = 0 To g.Rows.Count - 1
            r.Add(g(c, i).Value.ToString)
        Next
        Return r.ToArray
    End Function
End Module
