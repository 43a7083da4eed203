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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.フォルダ選択 = New System.Windows.Forms.Button()
        Me.確認 = New System.Windows.Forms.Button()
        Me.Listフルパス = New System.Windows.Forms.ListBox()
        Me.フルパス名 = New System.Windows.Forms.TextBox()
        Me.ファイル名 = New System.Windows.Forms.TextBox()
        Me.新ファイル名 = New System.Windows.Forms.TextBox()
        Me.作業用 = New System.Windows.Forms.TextBox()
        Me.List新ファイル = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.List新フルパス = New System.Windows.Forms.ListBox()
        Me.Listファイル = New System.Windows.Forms.ListBox()
        Me.付加文字 = New System.Windows.Forms.TextBox()
        Me.実行 = New System.Windows.Forms.Button()
        Me.キャンセル = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Timers.Timer()
        Me.List戻フルパス = New System.Windows.Forms.ListBox()
        Me.戻ファイル名 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'フォルダ選択
        '
        Me.フォルダ選択.Location = New System.Drawing.Point(84, 6)
        Me.フォルダ選択.Name = "フォルダ選択"
        Me.フォルダ選択.Size = New System.Drawing.Size(71, 62)
        Me.フォルダ選択.TabIndex = 0
        Me.フォルダ選択.Text = "選択"
        Me.フォルダ選択.UseVisualStyleBackColor = True
        '
        '確認
        '
        Me.確認.Enabled = False
        Me.確認.Location = New System.Drawing.Point(161, 25)
        Me.確認.Name = "確認"
        Me.確認.Size = New System.Drawing.Size(143, 22)
        Me.確認.TabIndex = 1
        Me.確認.Text = "確認"
        Me.確認.UseVisualStyleBackColor = True
        '
        'Listフルパス
        '
        Me.Listフルパス.FormattingEnabled = True
        Me.Listフルパス.ItemHeight = 12
        Me.Listフルパス.Location = New System.Drawing.Point(354, 72)
        Me.Listフルパス.Name = "Listフルパス"
        Me.Listフルパス.Size = New System.Drawing.Size(220, 472)
        Me.Listフルパス.TabIndex = 2
        '
        'フルパス名
        '
        Me.フルパス名.Location = New System.Drawing.Point(12, 583)
        Me.フルパス名.Name = "フルパス名"
        Me.フルパス名.Size = New System.Drawing.Size(208, 19)
        Me.フルパス名.TabIndex = 3
        '
        'ファイル名
        '
        Me.ファイル名.Location = New System.Drawing.Point(12, 608)
        Me.ファイル名.Name = "ファイル名"
        Me.ファイル名.Size = New System.Drawing.Size(208, 19)
        Me.ファイル名.TabIndex = 4
        '
        '新ファイル名
        '
        Me.新ファイル名.Location = New System.Drawing.Point(12, 658)
        Me.新ファイル名.Name = "新ファイル名"
        Me.新ファイル名.Size = New System.Drawing.Size(208, 19)
        Me.新ファイル名.TabIndex = 5
        '
        '作業用
        '
        Me.作業用.Location = New System.Drawing.Point(12, 633)
        Me.作業用.Name = "作業用"
        Me.作業用.Size = New System.Drawing.Size(208, 19)
        Me.作業用.TabIndex = 6
        '
        'List新ファイル
        '
        Me.List新ファイル.FormattingEnabled = True
        Me.List新ファイル.ItemHeight = 12
        Me.List新ファイル.Location = New System.Drawing.Point(149, 87)
        Me.List新ファイル.Name = "List新ファイル"
        Me.List新ファイル.Size = New System.Drawing.Size(153, 472)
        Me.List新ファイル.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "付加する文字"
        '
        'List新フルパス
        '
        Me.List新フルパス.FormattingEnabled = True
        Me.List新フルパス.ItemHeight = 12
        Me.List新フルパス.Location = New System.Drawing.Point(581, 72)
        Me.List新フルパス.Name = "List新フルパス"
        Me.List新フルパス.Size = New System.Drawing.Size(220, 472)
        Me.List新フルパス.TabIndex = 10
        '
        'Listファイル
        '
        Me.Listファイル.FormattingEnabled = True
        Me.Listファイル.ItemHeight = 12
        Me.Listファイル.Location = New System.Drawing.Point(0, 87)
        Me.Listファイル.Name = "Listファイル"
        Me.Listファイル.Size = New System.Drawing.Size(143, 472)
        Me.Listファイル.TabIndex = 11
        '
        '付加文字
        '
        Me.付加文字.Location = New System.Drawing.Point(235, 4)
        Me.付加文字.Name = "付加文字"
        Me.付加文字.Size = New System.Drawing.Size(67, 19)
        Me.付加文字.TabIndex = 12
        Me.付加文字.Text = "フォルダ名"
        '
        '実行
        '
        Me.実行.Enabled = False
        Me.実行.Location = New System.Drawing.Point(161, 48)
        Me.実行.Name = "実行"
        Me.実行.Size = New System.Drawing.Size(72, 22)
        Me.実行.TabIndex = 13
        Me.実行.Text = "実行"
        Me.実行.UseVisualStyleBackColor = True
        '
        'キャンセル
        '
        Me.キャンセル.Enabled = False
        Me.キャンセル.Location = New System.Drawing.Point(232, 48)
        Me.キャンセル.Name = "キャンセル"
        Me.キャンセル.Size = New System.Drawing.Size(72, 22)
        Me.キャンセル.TabIndex = 14
        Me.キャンセル.Text = "キャンセル"
        Me.キャンセル.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(71, 62)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "ヘルプ"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.SynchronizingObject = Me
        '
        'List戻フルパス
        '
        Me.List戻フルパス.FormattingEnabled = True
        Me.List戻フルパス.ItemHeight = 12
        Me.List戻フルパス.Location = New System.Drawing.Point(807, 72)
        Me.List戻フルパス.Name = "List戻フルパス"
        Me.List戻フルパス.Size = New System.Drawing.Size(328, 472)
        Me.List戻フルパス.TabIndex = 16
        '
        '戻ファイル名
        '
        Me.戻ファイル名.Location = New System.Drawing.Point(12, 683)
        Me.戻ファイル名.Name = "戻ファイル名"
        Me.戻ファイル名.Size = New System.Drawing.Size(208, 19)
        Me.戻ファイル名.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 12)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "現在のファイル名"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(158, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 12)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "変更後のファイル名"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(130, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 20
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1134, 726)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.戻ファイル名)
        Me.Controls.Add(Me.List戻フルパス)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.キャンセル)
        Me.Controls.Add(Me.実行)
        Me.Controls.Add(Me.付加文字)
        Me.Controls.Add(Me.Listファイル)
        Me.Controls.Add(Me.List新フルパス)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.List新ファイル)
        Me.Controls.Add(Me.作業用)
        Me.Controls.Add(Me.新ファイル名)
        Me.Controls.Add(Me.ファイル名)
        Me.Controls.Add(Me.フルパス名)
        Me.Controls.Add(Me.Listフルパス)
        Me.Controls.Add(Me.確認)
        Me.Controls.Add(Me.フォルダ選択)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "ma3ren"
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents フォルダ選択 As Button
    Friend WithEvents 確認 As Button
    Friend WithEvents Listフルパス As ListBox
    Friend WithEvents フルパス名 As TextBox
    Friend WithEvents ファイル名 As TextBox
    Friend WithEvents 新ファイル名 As TextBox
    Friend WithEvents 作業用 As TextBox
    Friend WithEvents List新ファイル As ListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents List新フルパス As ListBox
    Friend WithEvents Listファイル As ListBox
    Friend WithEvents 付加文字 As TextBox
    Friend WithEvents 実行 As Button
    Friend WithEvents キャンセル As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Timer1 As Timers.Timer
    Friend WithEvents List戻フルパス As ListBox
    Friend WithEvents 戻ファイル名 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
End Class
