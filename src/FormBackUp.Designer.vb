<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBackUp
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBackUp))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button2SYTU = New System.Windows.Forms.Button
        Me.TextBoxSYTU = New System.Windows.Forms.TextBox
        Me.ButtonSYTU = New System.Windows.Forms.Button
        Me.ButtonSTART = New System.Windows.Forms.Button
        Me.ButtonEND = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ButtonR = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Button2SYTU)
        Me.GroupBox2.Controls.Add(Me.TextBoxSYTU)
        Me.GroupBox2.Controls.Add(Me.ButtonSYTU)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(723, 50)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "バックアップ ファイルの出力先　フォルダ名"
        '
        'Button2SYTU
        '
        Me.Button2SYTU.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2SYTU.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Button2SYTU.Location = New System.Drawing.Point(572, 16)
        Me.Button2SYTU.Name = "Button2SYTU"
        Me.Button2SYTU.Size = New System.Drawing.Size(60, 22)
        Me.Button2SYTU.TabIndex = 20
        Me.Button2SYTU.Text = "参照(&C)"
        Me.Button2SYTU.UseVisualStyleBackColor = False
        '
        'TextBoxSYTU
        '
        Me.TextBoxSYTU.AllowDrop = True
        Me.TextBoxSYTU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxSYTU.Location = New System.Drawing.Point(10, 18)
        Me.TextBoxSYTU.Name = "TextBoxSYTU"
        Me.TextBoxSYTU.Size = New System.Drawing.Size(639, 19)
        Me.TextBoxSYTU.TabIndex = 1
        '
        'ButtonSYTU
        '
        Me.ButtonSYTU.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSYTU.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonSYTU.Location = New System.Drawing.Point(655, 16)
        Me.ButtonSYTU.Name = "ButtonSYTU"
        Me.ButtonSYTU.Size = New System.Drawing.Size(60, 22)
        Me.ButtonSYTU.TabIndex = 2
        Me.ButtonSYTU.Text = "参照(&C)"
        Me.ButtonSYTU.UseVisualStyleBackColor = False
        '
        'ButtonSTART
        '
        Me.ButtonSTART.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonSTART.Location = New System.Drawing.Point(26, 113)
        Me.ButtonSTART.Name = "ButtonSTART"
        Me.ButtonSTART.Size = New System.Drawing.Size(93, 22)
        Me.ButtonSTART.TabIndex = 3
        Me.ButtonSTART.Text = "出力開始(&G)"
        Me.ButtonSTART.UseVisualStyleBackColor = True
        '
        'ButtonEND
        '
        Me.ButtonEND.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonEND.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonEND.Location = New System.Drawing.Point(628, 113)
        Me.ButtonEND.Name = "ButtonEND"
        Me.ButtonEND.Size = New System.Drawing.Size(103, 23)
        Me.ButtonEND.TabIndex = 4
        Me.ButtonEND.Text = "終了 (&E)"
        Me.ButtonEND.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 142)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(751, 22)
        Me.StatusStrip1.TabIndex = 12
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(117, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ButtonR
        '
        Me.ButtonR.Location = New System.Drawing.Point(26, 79)
        Me.ButtonR.Name = "ButtonR"
        Me.ButtonR.Size = New System.Drawing.Size(93, 23)
        Me.ButtonR.TabIndex = 13
        Me.ButtonR.Text = "復元(&R)"
        Me.ButtonR.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(628, 79)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(103, 23)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "フォルダを開く(&F)"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(297, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(325, 12)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "古いバックアップファイルは、自動的に削除しています。（５つまで保存）"
        '
        'FormBackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 164)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonR)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonEND)
        Me.Controls.Add(Me.ButtonSTART)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBackUp"
        Me.Text = "データベースのバックアップ"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSYTU As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSYTU As System.Windows.Forms.Button
    Friend WithEvents ButtonSTART As System.Windows.Forms.Button
    Friend WithEvents ButtonEND As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Button2SYTU As System.Windows.Forms.Button
    Friend WithEvents ButtonR As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
End Class
