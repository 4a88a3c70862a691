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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmd停止 = New System.Windows.Forms.Button()
        Me.cmb操作見る = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb簡単設定 = New System.Windows.Forms.ComboBox()
        Me.cmd開始ボタン1 = New System.Windows.Forms.Button()
        Me.txt備考 = New System.Windows.Forms.TextBox()
        Me.txtアプリ名 = New System.Windows.Forms.TextBox()
        Me.txt名前 = New System.Windows.Forms.TextBox()
        Me.cmd開始ボタン2 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.txtメッセージバー = New System.Windows.Forms.Label()
        Me.txtメッセージバー枠 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.WebBrowser2 = New System.Windows.Forms.WebBrowser()
        Me.btnGoBack = New System.Windows.Forms.Button()
        Me.btnGoForward = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btn更新 = New System.Windows.Forms.Button()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.表示非表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtwait = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtwait)
        Me.Panel1.Controls.Add(Me.cmd停止)
        Me.Panel1.Controls.Add(Me.cmb操作見る)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmb簡単設定)
        Me.Panel1.Controls.Add(Me.cmd開始ボタン1)
        Me.Panel1.Controls.Add(Me.txt備考)
        Me.Panel1.Controls.Add(Me.txtアプリ名)
        Me.Panel1.Controls.Add(Me.txt名前)
        Me.Panel1.Controls.Add(Me.cmd開始ボタン2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TextBox4)
        Me.Panel1.Controls.Add(Me.txtメッセージバー)
        Me.Panel1.Controls.Add(Me.txtメッセージバー枠)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(824, 327)
        Me.Panel1.TabIndex = 0
        '
        'cmd停止
        '
        Me.cmd停止.Location = New System.Drawing.Point(753, 270)
        Me.cmd停止.Name = "cmd停止"
        Me.cmd停止.Size = New System.Drawing.Size(59, 24)
        Me.cmd停止.TabIndex = 35
        Me.cmd停止.Text = "停止"
        Me.cmd停止.UseVisualStyleBackColor = True
        '
        'cmb操作見る
        '
        Me.cmb操作見る.FormattingEnabled = True
        Me.cmb操作見る.Items.AddRange(New Object() {"操作している画面を消す", "操作している画面を見る"})
        Me.cmb操作見る.Location = New System.Drawing.Point(149, 272)
        Me.cmb操作見る.Name = "cmb操作見る"
        Me.cmb操作見る.Size = New System.Drawing.Size(178, 20)
        Me.cmb操作見る.TabIndex = 34
        Me.cmb操作見る.Text = "操作している画面を見る"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "簡単設定（例）"
        '
        'cmb簡単設定
        '
        Me.cmb簡単設定.BackColor = System.Drawing.SystemColors.Info
        Me.cmb簡単設定.FormattingEnabled = True
        Me.cmb簡単設定.Items.AddRange(New Object() {"すべてのアプリ", "はじめよう森の生活", "はじめようマイ・キングダム", "はじめようマイ・バー", "はじめようマイ・カジノ"})
        Me.cmb簡単設定.Location = New System.Drawing.Point(149, 103)
        Me.cmb簡単設定.Name = "cmb簡単設定"
        Me.cmb簡単設定.Size = New System.Drawing.Size(210, 20)
        Me.cmb簡単設定.TabIndex = 32
        Me.cmb簡単設定.Text = "すべてのアプリ"
        '
        'cmd開始ボタン1
        '
        Me.cmd開始ボタン1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmd開始ボタン1.ForeColor = System.Drawing.SystemColors.Window
        Me.cmd開始ボタン1.Image = CType(resources.GetObject("cmd開始ボタン1.Image"), System.Drawing.Image)
        Me.cmd開始ボタン1.Location = New System.Drawing.Point(510, 270)
        Me.cmd開始ボタン1.Name = "cmd開始ボタン1"
        Me.cmd開始ボタン1.Size = New System.Drawing.Size(153, 24)
        Me.cmd開始ボタン1.TabIndex = 31
        Me.cmd開始ボタン1.UseVisualStyleBackColor = True
        '
        'txt備考
        '
        Me.txt備考.BackColor = System.Drawing.SystemColors.Info
        Me.txt備考.Location = New System.Drawing.Point(245, 164)
        Me.txt備考.Name = "txt備考"
        Me.txt備考.Size = New System.Drawing.Size(488, 19)
        Me.txt備考.TabIndex = 30
        Me.txt備考.Visible = False
        '
        'txtアプリ名
        '
        Me.txtアプリ名.BackColor = System.Drawing.SystemColors.Info
        Me.txtアプリ名.Location = New System.Drawing.Point(361, 129)
        Me.txtアプリ名.Name = "txtアプリ名"
        Me.txtアプリ名.Size = New System.Drawing.Size(186, 19)
        Me.txtアプリ名.TabIndex = 29
        '
        'txt名前
        '
        Me.txt名前.BackColor = System.Drawing.SystemColors.Info
        Me.txt名前.Location = New System.Drawing.Point(149, 129)
        Me.txt名前.Name = "txt名前"
        Me.txt名前.Size = New System.Drawing.Size(130, 19)
        Me.txt名前.TabIndex = 28
        '
        'cmd開始ボタン2
        '
        Me.cmd開始ボタン2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmd開始ボタン2.ForeColor = System.Drawing.SystemColors.Window
        Me.cmd開始ボタン2.Image = CType(resources.GetObject("cmd開始ボタン2.Image"), System.Drawing.Image)
        Me.cmd開始ボタン2.Location = New System.Drawing.Point(676, 270)
        Me.cmd開始ボタン2.Name = "cmd開始ボタン2"
        Me.cmd開始ボタン2.Size = New System.Drawing.Size(57, 23)
        Me.cmd開始ボタン2.TabIndex = 26
        Me.cmd開始ボタン2.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(476, 261)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 12)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "ミリ秒"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(336, 262)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "処理間隔"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Info
        Me.TextBox4.Location = New System.Drawing.Point(433, 258)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(37, 19)
        Me.TextBox4.TabIndex = 23
        Me.TextBox4.Text = "1000"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtメッセージバー
        '
        Me.txtメッセージバー.AutoSize = True
        Me.txtメッセージバー.BackColor = System.Drawing.SystemColors.Control
        Me.txtメッセージバー.Location = New System.Drawing.Point(9, 306)
        Me.txtメッセージバー.Name = "txtメッセージバー"
        Me.txtメッセージバー.Size = New System.Drawing.Size(63, 12)
        Me.txtメッセージバー.TabIndex = 20
        Me.txtメッセージバー.Text = "読み込み中"
        Me.ToolTip1.SetToolTip(Me.txtメッセージバー, "ステータス表示欄")
        '
        'txtメッセージバー枠
        '
        Me.txtメッセージバー枠.BackColor = System.Drawing.SystemColors.Control
        Me.txtメッセージバー枠.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtメッセージバー枠.Enabled = False
        Me.txtメッセージバー枠.Location = New System.Drawing.Point(3, 305)
        Me.txtメッセージバー枠.Name = "txtメッセージバー枠"
        Me.txtメッセージバー枠.Size = New System.Drawing.Size(811, 19)
        Me.txtメッセージバー枠.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtメッセージバー枠, "ステータス表示欄")
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(809, 300)
        Me.PictureBox1.TabIndex = 27
        Me.PictureBox1.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(575, 75)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "TabPage2"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(824, 24)
        Me.MenuStrip1.TabIndex = 6
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Panel6)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Location = New System.Drawing.Point(0, 354)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(824, 176)
        Me.Panel3.TabIndex = 7
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.WebBrowser1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 26)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(822, 148)
        Me.Panel6.TabIndex = 39
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(819, 124)
        Me.WebBrowser1.TabIndex = 6
        Me.WebBrowser1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.WebBrowser1, "ブラウザーです。直接操作する場合は停止後がお勧めです")
        Me.WebBrowser1.Url = New System.Uri("http://www.downloads.example/cgi-bin/filedl/down.cgi#Advertisement", System.UriKind.Absolute)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.WebBrowser2)
        Me.Panel2.Controls.Add(Me.btnGoBack)
        Me.Panel2.Controls.Add(Me.btnGoForward)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.TextBox1)
        Me.Panel2.Controls.Add(Me.btn更新)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(822, 26)
        Me.Panel2.TabIndex = 37
        '
        'WebBrowser2
        '
        Me.WebBrowser2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WebBrowser2.Location = New System.Drawing.Point(341, 2)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.ScriptErrorsSuppressed = True
        Me.WebBrowser2.Size = New System.Drawing.Size(104, 20)
        Me.WebBrowser2.TabIndex = 42
        Me.WebBrowser2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.WebBrowser2, "ブラウザーです。直接操作する場合は停止後がお勧めです")
        Me.WebBrowser2.Visible = False
        '
        'btnGoBack
        '
        Me.btnGoBack.Location = New System.Drawing.Point(190, 4)
        Me.btnGoBack.Name = "btnGoBack"
        Me.btnGoBack.Size = New System.Drawing.Size(20, 18)
        Me.btnGoBack.TabIndex = 41
        Me.btnGoBack.Text = "←"
        Me.ToolTip1.SetToolTip(Me.btnGoBack, "戻るボタン。ブラウザーの履歴から一つ戻れます")
        Me.btnGoBack.UseVisualStyleBackColor = True
        '
        'btnGoForward
        '
        Me.btnGoForward.Location = New System.Drawing.Point(212, 4)
        Me.btnGoForward.Name = "btnGoForward"
        Me.btnGoForward.Size = New System.Drawing.Size(20, 18)
        Me.btnGoForward.TabIndex = 40
        Me.btnGoForward.Text = "→"
        Me.ToolTip1.SetToolTip(Me.btnGoForward, "進むボタン。ブラウザーの履歴から一つ勧めます")
        Me.btnGoForward.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 12)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "URL"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(37, 4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(150, 19)
        Me.TextBox1.TabIndex = 35
        Me.TextBox1.Text = "about:blank"
        Me.ToolTip1.SetToolTip(Me.TextBox1, "URL欄です。URLを入力して更新ボタンで直接移動可能です")
        '
        'btn更新
        '
        Me.btn更新.Location = New System.Drawing.Point(234, 4)
        Me.btn更新.Name = "btn更新"
        Me.btn更新.Size = New System.Drawing.Size(39, 19)
        Me.btn更新.TabIndex = 36
        Me.btn更新.Text = "更新"
        Me.ToolTip1.SetToolTip(Me.btn更新, "更新またはGOボタン。ブラウザーを移動または更新させます")
        Me.btn更新.UseVisualStyleBackColor = True
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.表示非表示ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 48)
        '
        '表示非表示ToolStripMenuItem
        '
        Me.表示非表示ToolStripMenuItem.Name = "表示非表示ToolStripMenuItem"
        Me.表示非表示ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.表示非表示ToolStripMenuItem.Text = "表示/非表示"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 508)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(824, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(82, 17)
        Me.ToolStripStatusLabel1.Text = "メッセージ欄です"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(476, 281)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 12)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "ミリ秒"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(336, 282)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 12)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "受け取る待ち時間"
        '
        'txtwait
        '
        Me.txtwait.BackColor = System.Drawing.SystemColors.Info
        Me.txtwait.Location = New System.Drawing.Point(433, 278)
        Me.txtwait.Name = "txtwait"
        Me.txtwait.Size = New System.Drawing.Size(37, 19)
        Me.txtwait.TabIndex = 36
        Me.txtwait.Text = "20000"
        Me.txtwait.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(824, 530)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "LanvivikAutoWink"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtメッセージバー As System.Windows.Forms.Label
    Friend WithEvents txtメッセージバー枠 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents btn更新 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnGoBack As System.Windows.Forms.Button
    Friend WithEvents btnGoForward As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表示非表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt備考 As System.Windows.Forms.TextBox
    Friend WithEvents txtアプリ名 As System.Windows.Forms.TextBox
    Friend WithEvents txt名前 As System.Windows.Forms.TextBox
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents cmd開始ボタン1 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmd開始ボタン2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb簡単設定 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb操作見る As System.Windows.Forms.ComboBox
    Friend WithEvents cmd停止 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtwait As System.Windows.Forms.TextBox

End Class
