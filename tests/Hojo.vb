Imports System.Runtime.ExceptionServices
Imports CfFlKanri

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: one UI thread that every form and database call runs on (the program's
''' default Form1 is kept per thread), an empty catalogue, test folders, and what to do in the
''' program's dialogs and message boxes once they are open.
''' </summary>
Module Hojo
    Private Hontai As Form
    Private Yotei As New Queue(Of Tuple(Of String, Action(Of Form), Func(Of Form, Boolean)))
    Private Ayamari As Exception
    ''' <summary>The captions of the message boxes shown so far.</summary>
    Public Kiita As New List(Of String)

    ''' <summary>Runs a on the UI thread; what it throws is thrown here.</summary>
    Sub UI(ByVal a As Action)
        If Hontai Is Nothing Then
            ' The tests' Explorer stands first on PATH.
            Environment.SetEnvironmentVariable("PATH", Application.StartupPath & ":" & Environment.GetEnvironmentVariable("PATH"))
            File.Delete(Application.StartupPath & "/explorer.log")
            Dim ready As New Threading.ManualResetEvent(False)
            Dim t As New Threading.Thread(Sub()
                                              Hontai = New Form
                                              Dim h As IntPtr = Hontai.Handle
                                              Dim tm As New Timer With {.Interval = 200}
                                              AddHandler tm.Tick, AddressOf Miru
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
        If err Is Nothing Then err = Ayamari
        Ayamari = Nothing
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>
    ''' Once a window whose type is named Katachi is open (and Junbi says it is ready), a runs on it;
    ''' what a throws is thrown by the test's next UI call.
    ''' </summary>
    Sub Tokini(ByVal Katachi As String, ByVal a As Action(Of Form), Optional ByVal Junbi As Func(Of Form, Boolean) = Nothing)
        Yotei.Enqueue(Tuple.Create(Katachi, a, Junbi))
    End Sub

    ''' <summary>The next message boxes get these answers, in turn.</summary>
    Sub Kotaeru(ByVal ParamArray k() As DialogResult)
        For Each r As DialogResult In k
            Tokini("MessageBoxForm", Sub(m) m.DialogResult = r)
        Next
    End Sub

    Private Sub Miru(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If Not f.Visible Or Not f.Enabled Then Continue For
            Dim Msg As Boolean = f.GetType.Name = "MessageBoxForm"
            If Msg Then Kiita.Add(f.Text)
            If Yotei.Count > 0 AndAlso f.GetType.Name = Yotei.Peek.Item1 AndAlso (Yotei.Peek.Item3 Is Nothing OrElse Yotei.Peek.Item3(f)) Then
                ' Posted, so that a dialog the action opens does not hold up this timer.
                Dim a As Action(Of Form) = Yotei.Dequeue().Item2
                Hontai.BeginInvoke(Sub()
                                       Try
                                           a(f)
                                       Catch ex As Exception
                                           Ayamari = ex
                                           f.Close()
                                       End Try
                                   End Sub)
                Exit Sub
            ElseIf Msg Then
                ' A message no test expects is answered OK, so that the test goes on to fail.
                Console.Error.WriteLine("message box: " & f.Text)
                f.DialogResult = DialogResult.OK
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>The main window started anew, as the program starts, on an empty catalogue unless kept.</summary>
    Function Kidou(Optional ByVal Nokosu As Boolean = False) As Form1
        Dim f As Form1 = Nothing
        UI(Sub()
               Global.CfFlKanri.My.MyProject.Forms.Form1 = Nothing
               Yotei.Clear()
               Dim db As New Class共通＿DB
               For Each t As String In If(Nokosu, {}, {"M管理名", "T1識別名", "T2パス", "T3フォルダ", "T4ファイル名"})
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

    ''' <summary>Adds a 管理名 (unless "") and registers a 識別名 for the folders under it, as a person would.</summary>
    Sub Touroku(ByVal f As Form1, ByVal kanri As String, ByVal sikibetu As String, ByVal fd As String)
        UI(Sub()
               If kanri <> "" Then
                   f.TextBoxKanri.Text = kanri
                   f.ButtonKanriAdd.PerformClick()
               End If
               f.TabControl1.SelectedTab = f.TabPage2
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

    ''' <summary>A double click on a row's first cell, as the grid raises it.</summary>
    Sub DoubleClick(ByVal g As DataGridView, ByVal row As Integer)
        g.CurrentCell = g(1, row)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(1, row)})
    End Sub

    ''' <summary>A key as the control gets it: name is one of Control's On... methods for it.</summary>
    Sub Kii(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>Keys pressed in turn, as a form with KeyPreview sees them first.</summary>
    Sub Osu(ByVal f As Form, ByVal ParamArray k() As Keys)
        For Each key As Keys In k
            Kii(f, "OnKeyDown", New KeyEventArgs(key))
        Next
    End Sub

    ''' <summary>The lines the tests' Explorer was asked to open, once it has written them.</summary>
    Function Explorer(ByVal n As Integer) As String()
        Dim log As String = Application.StartupPath & "/explorer.log"
        For i As Integer = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= n Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(log), File.ReadAllLines(log), {})
    End Function
End Module

''' <summary>
''' Every test class stands in this collection, which closes the windows and ends the UI thread
''' when the tests are done, so that the runner can exit.
''' </summary>
<CollectionDefinition("UI")>
Public Class UICollection
    Implements ICollectionFixture(Of UIOwari)
End Class

Public Class UIOwari
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        UI(Sub()
               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                   f.Dispose()
               Next
               Application.ExitThread()
           End Sub)
    End Sub
End Class
