<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.一覧表出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EXCELToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TABToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.XMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.バックアップToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.復元ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.検索ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.表示順ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.管理名表示順ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.識別名表示順ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.PanelKanri = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LabelMOTO = New System.Windows.Forms.Label
        Me.TextBoxKanri = New System.Windows.Forms.TextBox
        Me.ButtonKanriAdd = New System.Windows.Forms.Button
        Me.ButtonKanriDel = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ButtonCyudan = New System.Windows.Forms.Button
        Me.PanelSkbt = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.ButtonSansyou = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.ButtonKakunin = New System.Windows.Forms.Button
        Me.ButtonTouroku = New System.Windows.Forms.Button
        Me.ButtonSyusei = New System.Windows.Forms.Button
        Me.ButtonSakujyo = New System.Windows.Forms.Button
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.ButtonJyufuku1 = New System.Windows.Forms.Button
        Me.ButtonJyufuku2 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.DataGridView3 = New System.Windows.Forms.DataGridView
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.PanelKanri.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PanelSkbt.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.検索ToolStripMenuItem, Me.表示順ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.一覧表出力ToolStripMenuItem, Me.ToolStripSeparator1, Me.バックアップToolStripMenuItem, Me.復元ToolStripMenuItem, Me.ToolStripSeparator2, Me.終了ToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.Text = "ファイル(&F)"
        '
        '一覧表出力ToolStripMenuItem
        '
        Me.一覧表出力ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HTMLToolStripMenuItem, Me.EXCELToolStripMenuItem, Me.CSVToolStripMenuItem, Me.TABToolStripMenuItem, Me.XMLToolStripMenuItem})
        Me.一覧表出力ToolStripMenuItem.Name = "一覧表出力ToolStripMenuItem"
        Me.一覧表出力ToolStripMenuItem.Text = "一覧表の出力(&O)"
        '
        'HTMLToolStripMenuItem
        '
        Me.HTMLToolStripMenuItem.Name = "HTMLToolStripMenuItem"
        Me.HTMLToolStripMenuItem.Tag = "HTML"
        Me.HTMLToolStripMenuItem.Text = "HTML(&H)"
        '
        'EXCELToolStripMenuItem
        '
        Me.EXCELToolStripMenuItem.Name = "EXCELToolStripMenuItem"
        Me.EXCELToolStripMenuItem.Tag = "EXCEL"
        Me.EXCELToolStripMenuItem.Text = "Excel(&E)"
        '
        'CSVToolStripMenuItem
        '
        Me.CSVToolStripMenuItem.Name = "CSVToolStripMenuItem"
        Me.CSVToolStripMenuItem.Tag = "CSV"
        Me.CSVToolStripMenuItem.Text = "CSV(&C)"
        '
        'TABToolStripMenuItem
        '
        Me.TABToolStripMenuItem.Name = "TABToolStripMenuItem"
        Me.TABToolStripMenuItem.Tag = "TAB"
        Me.TABToolStripMenuItem.Text = "TAB区切り(&T)"
        '
        'XMLToolStripMenuItem
        '
        Me.XMLToolStripMenuItem.Name = "XMLToolStripMenuItem"
        Me.XMLToolStripMenuItem.Tag = "XML"
        Me.XMLToolStripMenuItem.Text = "XML(&X)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'バックアップToolStripMenuItem
        '
        Me.バックアップToolStripMenuItem.Name = "バックアップToolStripMenuItem"
        Me.バックアップToolStripMenuItem.Tag = "BACKUP"
        Me.バックアップToolStripMenuItem.Text = "データベースのバックアップ(&B)"
        '
        '復元ToolStripMenuItem
        '
        Me.復元ToolStripMenuItem.Name = "復元ToolStripMenuItem"
        Me.復元ToolStripMenuItem.Tag = "復元"
        Me.復元ToolStripMenuItem.Text = "データベースの復元(&R)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Text = "終了(&X)"
        '
        '検索ToolStripMenuItem
        '
        Me.検索ToolStripMenuItem.Name = "検索ToolStripMenuItem"
        Me.検索ToolStripMenuItem.Text = "検索(&S)"
        '
        '表示順ToolStripMenuItem
        '
        Me.表示順ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.管理名表示順ToolStripMenuItem, Me.識別名表示順ToolStripMenuItem})
        Me.表示順ToolStripMenuItem.Name = "表示順ToolStripMenuItem"
        Me.表示順ToolStripMenuItem.Text = "表示順(&J)"
        '
        '管理名表示順ToolStripMenuItem
        '
        Me.管理名表示順ToolStripMenuItem.Name = "管理名表示順ToolStripMenuItem"
        Me.管理名表示順ToolStripMenuItem.Tag = "管理名"
        Me.管理名表示順ToolStripMenuItem.Text = "管理名の表示順(&K)"
        '
        '識別名表示順ToolStripMenuItem
        '
        Me.識別名表示順ToolStripMenuItem.Name = "識別名表示順ToolStripMenuItem"
        Me.識別名表示順ToolStripMenuItem.Tag = "識別名"
        Me.識別名表示順ToolStripMenuItem.Text = "識別名の表示順(&S)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Text = "コピー(&C)"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 656)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 99
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        '
        'PanelKanri
        '
        Me.PanelKanri.Controls.Add(Me.Label4)
        Me.PanelKanri.Controls.Add(Me.ComboBox1)
        Me.PanelKanri.Controls.Add(Me.LabelMOTO)
        Me.PanelKanri.Controls.Add(Me.TextBoxKanri)
        Me.PanelKanri.Controls.Add(Me.ButtonKanriAdd)
        Me.PanelKanri.Controls.Add(Me.ButtonKanriDel)
        Me.PanelKanri.Name = "PanelKanri"
        Me.PanelKanri.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelKanri.Location = New System.Drawing.Point(0, 24)
        Me.PanelKanri.Size = New System.Drawing.Size(1000, 34)
        Me.PanelKanri.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Name = "Label4"
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 10)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "管理名"
        '
        'ComboBox1
        '
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(60, 6)
        Me.ComboBox1.Size = New System.Drawing.Size(260, 20)
        Me.ComboBox1.TabIndex = 3
        '
        'LabelMOTO
        '
        Me.LabelMOTO.Name = "LabelMOTO"
        Me.LabelMOTO.AutoSize = True
        Me.LabelMOTO.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.LabelMOTO.Location = New System.Drawing.Point(330, 10)
        Me.LabelMOTO.TabIndex = 4
        Me.LabelMOTO.Text = ""
        '
        'TextBoxKanri
        '
        Me.TextBoxKanri.Name = "TextBoxKanri"
        Me.TextBoxKanri.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBoxKanri.Location = New System.Drawing.Point(560, 6)
        Me.TextBoxKanri.Size = New System.Drawing.Size(200, 19)
        Me.TextBoxKanri.TabIndex = 5
        '
        'ButtonKanriAdd
        '
        Me.ButtonKanriAdd.Name = "ButtonKanriAdd"
        Me.ButtonKanriAdd.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ButtonKanriAdd.Location = New System.Drawing.Point(766, 4)
        Me.ButtonKanriAdd.Size = New System.Drawing.Size(110, 23)
        Me.ButtonKanriAdd.TabIndex = 6
        Me.ButtonKanriAdd.Text = "管理名の追加(&A)"
        '
        'ButtonKanriDel
        '
        Me.ButtonKanriDel.Name = "ButtonKanriDel"
        Me.ButtonKanriDel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ButtonKanriDel.Location = New System.Drawing.Point(882, 4)
        Me.ButtonKanriDel.Size = New System.Drawing.Size(110, 23)
        Me.ButtonKanriDel.TabIndex = 7
        Me.ButtonKanriDel.Text = "管理名の削除"
        '
        'TabControl1
        '
        Me.TabControl1.TabPages.Add(Me.TabPage1)
        Me.TabControl1.TabPages.Add(Me.TabPage2)
        Me.TabControl1.TabPages.Add(Me.TabPage3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Location = New System.Drawing.Point(0, 60)
        Me.TabControl1.Size = New System.Drawing.Size(1000, 594)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.DataGridView1)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Size = New System.Drawing.Size(992, 568)
        Me.TabPage1.Text = "ファイル一覧"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ButtonCyudan)
        Me.TabPage2.Controls.Add(Me.PanelSkbt)
        Me.TabPage2.Controls.Add(Me.ListBox2)
        Me.TabPage2.Controls.Add(Me.DataGridView2)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Size = New System.Drawing.Size(992, 568)
        Me.TabPage2.Text = "識別名の登録"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.ButtonJyufuku1)
        Me.TabPage3.Controls.Add(Me.ButtonJyufuku2)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.DataGridView3)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Size = New System.Drawing.Size(992, 568)
        Me.TabPage3.Text = "重複ファイル"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.RowHeadersWidth = 25
        Me.DataGridView1.Location = New System.Drawing.Point(6, 6)
        Me.DataGridView1.Size = New System.Drawing.Size(980, 524)
        Me.DataGridView1.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.Name = "Label2"
        Me.Label2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 540)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "＿"
        '
        'Label5
        '
        Me.Label5.Name = "Label5"
        Me.Label5.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(200, 540)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "（ダブルクリックでフォルダを開きます。別名はクリックして入力します。）"
        '
        'Button1
        '
        Me.Button1.Name = "Button1"
        Me.Button1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(895, 535)
        Me.Button1.Size = New System.Drawing.Size(91, 23)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "検索(&S)"
        '
        'ButtonCyudan
        '
        Me.ButtonCyudan.Name = "ButtonCyudan"
        Me.ButtonCyudan.Enabled = False
        Me.ButtonCyudan.Location = New System.Drawing.Point(554, 210)
        Me.ButtonCyudan.Size = New System.Drawing.Size(110, 23)
        Me.ButtonCyudan.TabIndex = 13
        Me.ButtonCyudan.Text = "中断(&C)"
        '
        'PanelSkbt
        '
        Me.PanelSkbt.Controls.Add(Me.Label6)
        Me.PanelSkbt.Controls.Add(Me.ComboBox2)
        Me.PanelSkbt.Controls.Add(Me.Label7)
        Me.PanelSkbt.Controls.Add(Me.TextBox1)
        Me.PanelSkbt.Controls.Add(Me.Label8)
        Me.PanelSkbt.Controls.Add(Me.TextBox2)
        Me.PanelSkbt.Controls.Add(Me.ButtonSansyou)
        Me.PanelSkbt.Controls.Add(Me.CheckBox1)
        Me.PanelSkbt.Controls.Add(Me.CheckBox2)
        Me.PanelSkbt.Controls.Add(Me.ButtonKakunin)
        Me.PanelSkbt.Controls.Add(Me.ButtonTouroku)
        Me.PanelSkbt.Controls.Add(Me.ButtonSyusei)
        Me.PanelSkbt.Controls.Add(Me.ButtonSakujyo)
        Me.PanelSkbt.Name = "PanelSkbt"
        Me.PanelSkbt.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelSkbt.Location = New System.Drawing.Point(0, 0)
        Me.PanelSkbt.Size = New System.Drawing.Size(992, 240)
        Me.PanelSkbt.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.Name = "Label6"
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 10)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "識別名の選択"
        '
        'ComboBox2
        '
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9.0!)
        Me.ComboBox2.Location = New System.Drawing.Point(90, 6)
        Me.ComboBox2.Size = New System.Drawing.Size(780, 20)
        Me.ComboBox2.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.Name = "Label7"
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 40)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "識別名"
        '
        'TextBox1
        '
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Location = New System.Drawing.Point(90, 36)
        Me.TextBox1.Size = New System.Drawing.Size(400, 19)
        Me.TextBox1.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.Name = "Label8"
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 70)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "フォルダ"
        '
        'TextBox2
        '
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox2.AllowDrop = True
        Me.TextBox2.Multiline = True
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox2.WordWrap = False
        Me.TextBox2.Location = New System.Drawing.Point(90, 66)
        Me.TextBox2.Size = New System.Drawing.Size(780, 110)
        Me.TextBox2.TabIndex = 20
        '
        'ButtonSansyou
        '
        Me.ButtonSansyou.Name = "ButtonSansyou"
        Me.ButtonSansyou.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ButtonSansyou.Location = New System.Drawing.Point(880, 66)
        Me.ButtonSansyou.Size = New System.Drawing.Size(100, 23)
        Me.ButtonSansyou.TabIndex = 21
        Me.ButtonSansyou.Text = "参照(&R)"
        '
        'CheckBox1
        '
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(90, 184)
        Me.CheckBox1.TabIndex = 22
        Me.CheckBox1.Text = "サブフォルダを含む"
        '
        'CheckBox2
        '
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(250, 184)
        Me.CheckBox2.TabIndex = 23
        Me.CheckBox2.Text = "隠しフォルダを含む"
        '
        'ButtonKakunin
        '
        Me.ButtonKakunin.Name = "ButtonKakunin"
        Me.ButtonKakunin.Location = New System.Drawing.Point(90, 210)
        Me.ButtonKakunin.Size = New System.Drawing.Size(110, 23)
        Me.ButtonKakunin.TabIndex = 24
        Me.ButtonKakunin.Text = "抽出確認(&K)"
        '
        'ButtonTouroku
        '
        Me.ButtonTouroku.Name = "ButtonTouroku"
        Me.ButtonTouroku.Location = New System.Drawing.Point(206, 210)
        Me.ButtonTouroku.Size = New System.Drawing.Size(110, 23)
        Me.ButtonTouroku.TabIndex = 25
        Me.ButtonTouroku.Text = "新規登録(&T)"
        '
        'ButtonSyusei
        '
        Me.ButtonSyusei.Name = "ButtonSyusei"
        Me.ButtonSyusei.Location = New System.Drawing.Point(322, 210)
        Me.ButtonSyusei.Size = New System.Drawing.Size(110, 23)
        Me.ButtonSyusei.TabIndex = 26
        Me.ButtonSyusei.Text = "識別名の修正(&U)"
        '
        'ButtonSakujyo
        '
        Me.ButtonSakujyo.Name = "ButtonSakujyo"
        Me.ButtonSakujyo.Location = New System.Drawing.Point(438, 210)
        Me.ButtonSakujyo.Size = New System.Drawing.Size(110, 23)
        Me.ButtonSakujyo.TabIndex = 27
        Me.ButtonSakujyo.Text = "識別名の削除(&D)"
        '
        'ListBox2
        '
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListBox2.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9.0!)
        Me.ListBox2.IntegralHeight = False
        Me.ListBox2.Location = New System.Drawing.Point(6, 244)
        Me.ListBox2.Size = New System.Drawing.Size(980, 88)
        Me.ListBox2.TabIndex = 28
        '
        'DataGridView2
        '
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersWidth = 25
        Me.DataGridView2.Location = New System.Drawing.Point(6, 338)
        Me.DataGridView2.Size = New System.Drawing.Size(980, 222)
        Me.DataGridView2.TabIndex = 29
        '
        'ButtonJyufuku1
        '
        Me.ButtonJyufuku1.Name = "ButtonJyufuku1"
        Me.ButtonJyufuku1.Location = New System.Drawing.Point(6, 6)
        Me.ButtonJyufuku1.Size = New System.Drawing.Size(150, 23)
        Me.ButtonJyufuku1.TabIndex = 30
        Me.ButtonJyufuku1.Text = "SHA-1順に表示(&H)"
        '
        'ButtonJyufuku2
        '
        Me.ButtonJyufuku2.Name = "ButtonJyufuku2"
        Me.ButtonJyufuku2.Location = New System.Drawing.Point(162, 6)
        Me.ButtonJyufuku2.Size = New System.Drawing.Size(150, 23)
        Me.ButtonJyufuku2.TabIndex = 31
        Me.ButtonJyufuku2.Text = "ファイル名順に表示(&F)"
        '
        'Label3
        '
        Me.Label3.Name = "Label3"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(330, 11)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = ""
        '
        'DataGridView3
        '
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.RowHeadersWidth = 25
        Me.DataGridView3.Location = New System.Drawing.Point(6, 36)
        Me.DataGridView3.Size = New System.Drawing.Size(980, 524)
        Me.DataGridView3.TabIndex = 33
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 678)
        Me.Controls.Add(Me.PanelKanri)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ファイル管理"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.PanelKanri.ResumeLayout(False)
        Me.PanelKanri.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.PanelSkbt.ResumeLayout(False)
        Me.PanelSkbt.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一覧表出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EXCELToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TABToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents バックアップToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 復元ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表示順ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 管理名表示順ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 識別名表示順ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelKanri As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelMOTO As System.Windows.Forms.Label
    Friend WithEvents TextBoxKanri As System.Windows.Forms.TextBox
    Friend WithEvents ButtonKanriAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonKanriDel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ButtonCyudan As System.Windows.Forms.Button
    Friend WithEvents PanelSkbt As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSansyou As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonKakunin As System.Windows.Forms.Button
    Friend WithEvents ButtonTouroku As System.Windows.Forms.Button
    Friend WithEvents ButtonSyusei As System.Windows.Forms.Button
    Friend WithEvents ButtonSakujyo As System.Windows.Forms.Button
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonJyufuku1 As System.Windows.Forms.Button
    Friend WithEvents ButtonJyufuku2 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
End Class
