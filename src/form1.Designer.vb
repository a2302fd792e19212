Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.貼り付けて接続ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IDコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.URLでコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.貼り付けToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.切り取りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.すべて選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button1 = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.logsavecheck = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.Button17 = New System.Windows.Forms.Button
        Me.CheckBox16 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label18 = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.lestsoundopen = New System.Windows.Forms.Button
        Me.lestsoundCombo = New System.Windows.Forms.ComboBox
        Me.lestsoundfilepath = New System.Windows.Forms.TextBox
        Me.lestsoundCheck = New System.Windows.Forms.CheckBox
        Me.lestcomentCombo = New System.Windows.Forms.ComboBox
        Me.lestcomenttext = New System.Windows.Forms.TextBox
        Me.lestcomentcheck = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.anend = New System.Windows.Forms.Button
        Me.anresult = New System.Windows.Forms.Button
        Me.anstart = New System.Windows.Forms.Button
        Me.ans4 = New System.Windows.Forms.TextBox
        Me.ans3 = New System.Windows.Forms.TextBox
        Me.ans2 = New System.Windows.Forms.TextBox
        Me.ans1 = New System.Windows.Forms.TextBox
        Me.que = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Button8 = New System.Windows.Forms.Button
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.AlertWindow1 = New Youryella.Windows.Forms.AlertWindow
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.Button14 = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.色をつけるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コメントをコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IDをコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IDから名前を取得ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.名前をつけるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ユーザーページを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.動画を再生するToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メインToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メイン音のみToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.サブToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.サブ音のみToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.とりあえずマイリストToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.アンケートに答えるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.表示するビューToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IDNAMEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TIMEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NAMEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.フォント設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.デフォルトに戻すToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.設定ダイアログToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.運営コマンドToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopSubToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SwpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PlayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コメント表示位置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.上のみToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.下のみToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.上下ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.裏流しToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.通常ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NGユーザーと追加ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.URLを開くToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.このユーザの放送内コメントToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button15 = New System.Windows.Forms.Button
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.AxWindowsMediaPlayer1 = New AxWMPLib.AxWindowsMediaPlayer
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker3 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker4 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker5 = New System.ComponentModel.BackgroundWorker
        Me.BackgroundWorker6 = New System.ComponentModel.BackgroundWorker
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.Button20 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Button21 = New System.Windows.Forms.Button
        Me.BSPCOME = New System.Windows.Forms.TextBox
        Me.BSPNAMETEXT = New System.Windows.Forms.TextBox
        Me.BSPComboBox = New System.Windows.Forms.ComboBox
        Me.ContextMenuStrip2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.ContextMenuStrip = Me.ContextMenuStrip2
        Me.TextBox1.Location = New System.Drawing.Point(252, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(187, 19)
        Me.TextBox1.TabIndex = 1
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.貼り付けて接続ToolStripMenuItem, Me.コピーToolStripMenuItem, Me.IDコピーToolStripMenuItem, Me.URLでコピーToolStripMenuItem, Me.貼り付けToolStripMenuItem, Me.切り取りToolStripMenuItem, Me.すべて選択ToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(146, 158)
        '
        '貼り付けて接続ToolStripMenuItem
        '
        Me.貼り付けて接続ToolStripMenuItem.Name = "貼り付けて接続ToolStripMenuItem"
        Me.貼り付けて接続ToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.貼り付けて接続ToolStripMenuItem.Text = "貼り付けて接続"
        '
        'コピーToolStripMenuItem
        '
        Me.コピーToolStripMenuItem.Name = "コピーToolStripMenuItem"
        Me.コピーToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.コピーToolStripMenuItem.Text = "コピー"
        '
        'IDコピーToolStripMenuItem
        '
        Me.IDコピーToolStripMenuItem.Name = "IDコピーToolStripMenuItem"
        Me.IDコピーToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.IDコピーToolStripMenuItem.Text = "IDコピー"
        '
        'URLでコピーToolStripMenuItem
        '
        Me.URLでコピーToolStripMenuItem.Name = "URLでコピーToolStripMenuItem"
        Me.URLでコピーToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.URLでコピーToolStripMenuItem.Text = "URLでコピー"
        '
        '貼り付けToolStripMenuItem
        '
        Me.貼り付けToolStripMenuItem.Name = "貼り付けToolStripMenuItem"
        Me.貼り付けToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.貼り付けToolStripMenuItem.Text = "貼り付け"
        '
        '切り取りToolStripMenuItem
        '
        Me.切り取りToolStripMenuItem.Name = "切り取りToolStripMenuItem"
        Me.切り取りToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.切り取りToolStripMenuItem.Text = "切り取り"
        '
        'すべて選択ToolStripMenuItem
        '
        Me.すべて選択ToolStripMenuItem.Name = "すべて選択ToolStripMenuItem"
        Me.すべて選択ToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.すべて選択ToolStripMenuItem.Text = "すべて選択"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(445, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(63, 20)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "接続"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(69, 5)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(123, 20)
        Me.ComboBox1.TabIndex = 3
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.Color = System.Drawing.Color.White
        Me.ColorDialog1.FullOpen = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "ブラウザ選択"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(198, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "放送番号"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel5)
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 362)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(988, 164)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.NumericUpDown1)
        Me.Panel5.Controls.Add(Me.logsavecheck)
        Me.Panel5.Controls.Add(Me.CheckBox10)
        Me.Panel5.Controls.Add(Me.Button17)
        Me.Panel5.Controls.Add(Me.CheckBox16)
        Me.Panel5.Controls.Add(Me.CheckBox2)
        Me.Panel5.Controls.Add(Me.CheckBox14)
        Me.Panel5.Controls.Add(Me.CheckBox1)
        Me.Panel5.Controls.Add(Me.CheckBox13)
        Me.Panel5.Controls.Add(Me.CheckBox12)
        Me.Panel5.Controls.Add(Me.CheckBox4)
        Me.Panel5.Controls.Add(Me.CheckBox9)
        Me.Panel5.Controls.Add(Me.CheckBox6)
        Me.Panel5.Controls.Add(Me.Button9)
        Me.Panel5.Controls.Add(Me.ComboBox2)
        Me.Panel5.Controls.Add(Me.TextBox5)
        Me.Panel5.Location = New System.Drawing.Point(495, 9)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(474, 147)
        Me.Panel5.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 12)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "コメ前まで"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(122, 6)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(55, 19)
        Me.NumericUpDown1.TabIndex = 50
        Me.NumericUpDown1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'logsavecheck
        '
        Me.logsavecheck.AutoSize = True
        Me.logsavecheck.Location = New System.Drawing.Point(287, 80)
        Me.logsavecheck.Name = "logsavecheck"
        Me.logsavecheck.Size = New System.Drawing.Size(137, 16)
        Me.logsavecheck.TabIndex = 49
        Me.logsavecheck.Text = "コメントのログを保存する"
        Me.ToolTip1.SetToolTip(Me.logsavecheck, "チェックをいれると動作が遅くなります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(12288) & "また、過去ログが大量に取得される放送では現状のコメント" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(12288) & "追いつくまで時間がかかる場合があります")
        Me.logsavecheck.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(286, 44)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(148, 16)
        Me.CheckBox10.TabIndex = 48
        Me.CheckBox10.Text = "生IDの場合は名前を取得"
        Me.ToolTip1.SetToolTip(Me.CheckBox10, "(過去コメは反映されませんまた失敗することも)")
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(376, 118)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(74, 21)
        Me.Button17.TabIndex = 47
        Me.Button17.Text = "過去ログ"
        Me.ToolTip1.SetToolTip(Me.Button17, "とりあえず暫定")
        Me.Button17.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(286, 27)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(158, 16)
        Me.CheckBox16.TabIndex = 46
        Me.CheckBox16.Text = "折り返しと改行を有効にする"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(23, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(94, 16)
        Me.CheckBox2.TabIndex = 33
        Me.CheckBox2.Text = "過去ログを拾う"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(22, 68)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(155, 16)
        Me.CheckBox14.TabIndex = 45
        Me.CheckBox14.Text = "運営コメントを読み上げない"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(22, 31)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(114, 16)
        Me.CheckBox1.TabIndex = 32
        Me.CheckBox1.Text = "棒読みちゃんを使う"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(22, 86)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(92, 16)
        Me.CheckBox13.TabIndex = 44
        Me.CheckBox13.Text = "NG通知をする"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Checked = True
        Me.CheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox12.Location = New System.Drawing.Point(22, 50)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(178, 16)
        Me.CheckBox12.TabIndex = 43
        Me.CheckBox12.Text = "運営コマンド付きを読み上げない" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(287, 61)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(149, 16)
        Me.CheckBox4.TabIndex = 35
        Me.CheckBox4.Text = "@～で自動で名前をつける"
        Me.ToolTip1.SetToolTip(Me.CheckBox4, "@以降一文字目が数字の場合は無視します")
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Checked = True
        Me.CheckBox9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox9.Location = New System.Drawing.Point(286, 9)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(178, 16)
        Me.CheckBox9.TabIndex = 41
        Me.CheckBox9.Text = "コメントクリックで動画詳細を表示"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(22, 102)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(159, 16)
        Me.CheckBox6.TabIndex = 37
        Me.CheckBox6.Text = "アラート連携(IDorコミュ番号)"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(205, 120)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(56, 20)
        Me.Button9.TabIndex = 40
        Me.Button9.Text = "セット"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(22, 120)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(62, 20)
        Me.ComboBox2.TabIndex = 38
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(89, 120)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(113, 19)
        Me.TextBox5.TabIndex = 39
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Button19)
        Me.Panel4.Controls.Add(Me.Button16)
        Me.Panel4.Controls.Add(Me.Button6)
        Me.Panel4.Controls.Add(Me.Button2)
        Me.Panel4.Controls.Add(Me.Button3)
        Me.Panel4.Controls.Add(Me.TabControl1)
        Me.Panel4.Location = New System.Drawing.Point(6, 9)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(483, 150)
        Me.Panel4.TabIndex = 46
        '
        'Button19
        '
        Me.Button19.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button19.Location = New System.Drawing.Point(372, 92)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(96, 22)
        Me.Button19.TabIndex = 38
        Me.Button19.Text = "IDから名前取得"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button16.Location = New System.Drawing.Point(372, 64)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(96, 22)
        Me.Button16.TabIndex = 37
        Me.Button16.Text = "リアルタイムカウンター"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(372, 36)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(96, 22)
        Me.Button6.TabIndex = 14
        Me.Button6.Text = "NG管理"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(372, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 22)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "コテハン管理"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(370, 122)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(96, 22)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "設定を閉じる"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(1, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(360, 147)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.TrackBar1)
        Me.TabPage1.Controls.Add(Me.Button18)
        Me.TabPage1.Controls.Add(Me.Button13)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.lestsoundopen)
        Me.TabPage1.Controls.Add(Me.lestsoundCombo)
        Me.TabPage1.Controls.Add(Me.lestsoundfilepath)
        Me.TabPage1.Controls.Add(Me.lestsoundCheck)
        Me.TabPage1.Controls.Add(Me.lestcomentCombo)
        Me.TabPage1.Controls.Add(Me.lestcomenttext)
        Me.TabPage1.Controls.Add(Me.lestcomentcheck)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(352, 122)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "残り時間時"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(14, 102)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 12)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "Label18"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(99, 94)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(67, 42)
        Me.TrackBar1.SmallChange = 5
        Me.TrackBar1.TabIndex = 40
        Me.TrackBar1.TickFrequency = 5
        Me.TrackBar1.Value = 80
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(261, 96)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(82, 20)
        Me.Button18.TabIndex = 25
        Me.Button18.Text = "STOP"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(172, 96)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(82, 20)
        Me.Button13.TabIndex = 24
        Me.Button13.Text = "テスト"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 21.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(-10, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(370, 29)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = Global.Microsoft.VisualBasic.ChrW(12288) & "放送主しかつかえませんよ！"
        '
        'lestsoundopen
        '
        Me.lestsoundopen.Location = New System.Drawing.Point(307, 74)
        Me.lestsoundopen.Name = "lestsoundopen"
        Me.lestsoundopen.Size = New System.Drawing.Size(39, 19)
        Me.lestsoundopen.TabIndex = 23
        Me.lestsoundopen.Text = "参照"
        Me.lestsoundopen.UseVisualStyleBackColor = True
        '
        'lestsoundCombo
        '
        Me.lestsoundCombo.FormattingEnabled = True
        Me.lestsoundCombo.Location = New System.Drawing.Point(13, 74)
        Me.lestsoundCombo.Name = "lestsoundCombo"
        Me.lestsoundCombo.Size = New System.Drawing.Size(64, 20)
        Me.lestsoundCombo.TabIndex = 22
        '
        'lestsoundfilepath
        '
        Me.lestsoundfilepath.Location = New System.Drawing.Point(83, 74)
        Me.lestsoundfilepath.Name = "lestsoundfilepath"
        Me.lestsoundfilepath.Size = New System.Drawing.Size(222, 19)
        Me.lestsoundfilepath.TabIndex = 20
        '
        'lestsoundCheck
        '
        Me.lestsoundCheck.AutoSize = True
        Me.lestsoundCheck.Location = New System.Drawing.Point(13, 53)
        Me.lestsoundCheck.Name = "lestsoundCheck"
        Me.lestsoundCheck.Size = New System.Drawing.Size(251, 16)
        Me.lestsoundCheck.TabIndex = 21
        Me.lestsoundCheck.Text = "指定時間に音を鳴らす(wave、MP3ファイルのみ)"
        Me.lestsoundCheck.UseVisualStyleBackColor = True
        '
        'lestcomentCombo
        '
        Me.lestcomentCombo.FormattingEnabled = True
        Me.lestcomentCombo.Location = New System.Drawing.Point(13, 29)
        Me.lestcomentCombo.Name = "lestcomentCombo"
        Me.lestcomentCombo.Size = New System.Drawing.Size(64, 20)
        Me.lestcomentCombo.TabIndex = 19
        '
        'lestcomenttext
        '
        Me.lestcomenttext.Location = New System.Drawing.Point(83, 28)
        Me.lestcomenttext.Name = "lestcomenttext"
        Me.lestcomenttext.Size = New System.Drawing.Size(258, 19)
        Me.lestcomenttext.TabIndex = 17
        '
        'lestcomentcheck
        '
        Me.lestcomentcheck.AutoSize = True
        Me.lestcomentcheck.Location = New System.Drawing.Point(13, 7)
        Me.lestcomentcheck.Name = "lestcomentcheck"
        Me.lestcomentcheck.Size = New System.Drawing.Size(179, 16)
        Me.lestcomentcheck.TabIndex = 18
        Me.lestcomentcheck.Text = "指定時間に運営コメントを飛ばす"
        Me.lestcomentcheck.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Controls.Add(Me.TextBox3)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.CheckBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(352, 122)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "無料延長"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(20, 89)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(203, 36)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "あくまでも保険です" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(12288) & "この機能は延長を失敗することもあります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "失敗時コメント"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "成功時コメント"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(265, 8)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(79, 23)
        Me.Button5.TabIndex = 3
        Me.Button5.Text = "延長ボタン"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(89, 68)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(256, 19)
        Me.TextBox3.TabIndex = 2
        Me.TextBox3.Text = "延長が失敗しました" & Global.Microsoft.VisualBasic.ChrW(12288) & "可能だと思われる場合は手動で行ってください"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(89, 38)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(257, 19)
        Me.TextBox2.TabIndex = 1
        Me.TextBox2.Text = "延長が成功しました" & Global.Microsoft.VisualBasic.ChrW(12288) & "止まった際は更新してください"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(20, 16)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(171, 16)
        Me.CheckBox3.TabIndex = 0
        Me.CheckBox3.Text = "無料延長可能な時は延長する"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.anend)
        Me.TabPage3.Controls.Add(Me.anresult)
        Me.TabPage3.Controls.Add(Me.anstart)
        Me.TabPage3.Controls.Add(Me.ans4)
        Me.TabPage3.Controls.Add(Me.ans3)
        Me.TabPage3.Controls.Add(Me.ans2)
        Me.TabPage3.Controls.Add(Me.ans1)
        Me.TabPage3.Controls.Add(Me.que)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(352, 122)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "アンケート"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "回答4"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 12)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "回答3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 12)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "回答2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 12)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "回答1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "質問"
        '
        'anend
        '
        Me.anend.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.anend.Location = New System.Drawing.Point(295, 83)
        Me.anend.Name = "anend"
        Me.anend.Size = New System.Drawing.Size(55, 33)
        Me.anend.TabIndex = 7
        Me.anend.Text = "終了"
        Me.anend.UseVisualStyleBackColor = True
        '
        'anresult
        '
        Me.anresult.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.anresult.Location = New System.Drawing.Point(295, 47)
        Me.anresult.Name = "anresult"
        Me.anresult.Size = New System.Drawing.Size(55, 31)
        Me.anresult.TabIndex = 6
        Me.anresult.Text = "結果"
        Me.anresult.UseVisualStyleBackColor = True
        '
        'anstart
        '
        Me.anstart.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.anstart.Location = New System.Drawing.Point(295, 10)
        Me.anstart.Name = "anstart"
        Me.anstart.Size = New System.Drawing.Size(54, 31)
        Me.anstart.TabIndex = 5
        Me.anstart.Text = "開始"
        Me.anstart.UseVisualStyleBackColor = True
        '
        'ans4
        '
        Me.ans4.Location = New System.Drawing.Point(39, 101)
        Me.ans4.Name = "ans4"
        Me.ans4.Size = New System.Drawing.Size(250, 19)
        Me.ans4.TabIndex = 4
        '
        'ans3
        '
        Me.ans3.Location = New System.Drawing.Point(39, 76)
        Me.ans3.Name = "ans3"
        Me.ans3.Size = New System.Drawing.Size(250, 19)
        Me.ans3.TabIndex = 3
        '
        'ans2
        '
        Me.ans2.Location = New System.Drawing.Point(39, 53)
        Me.ans2.Name = "ans2"
        Me.ans2.Size = New System.Drawing.Size(250, 19)
        Me.ans2.TabIndex = 2
        '
        'ans1
        '
        Me.ans1.Location = New System.Drawing.Point(39, 28)
        Me.ans1.Name = "ans1"
        Me.ans1.Size = New System.Drawing.Size(250, 19)
        Me.ans1.TabIndex = 1
        '
        'que
        '
        Me.que.Location = New System.Drawing.Point(39, 4)
        Me.que.Name = "que"
        Me.que.Size = New System.Drawing.Size(250, 19)
        Me.que.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.CheckBox15)
        Me.TabPage4.Controls.Add(Me.Button7)
        Me.TabPage4.Controls.Add(Me.CheckBox5)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.TextBox4)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(352, 122)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "安価確認"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(33, 50)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(204, 16)
        Me.CheckBox15.TabIndex = 5
        Me.CheckBox15.Text = "指定安価番号を運営コメントで飛ばす"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(140, 16)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(89, 20)
        Me.Button7.TabIndex = 4
        Me.Button7.Text = "セット"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(31, 77)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(213, 16)
        Me.CheckBox5.TabIndex = 3
        Me.CheckBox5.Text = "指定安価コメントを運営コメントで飛ばす"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "安価番号"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(65, 16)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(72, 19)
        Me.TextBox4.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(3, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 15)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "ここに表示"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.CheckBox8)
        Me.TabPage5.Controls.Add(Me.Button10)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(352, 122)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "コメント返し"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(18, 27)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(138, 16)
        Me.CheckBox8.TabIndex = 16
        Me.CheckBox8.Text = "コメント返しを反応させる"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(22, 72)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(96, 22)
        Me.Button10.TabIndex = 15
        Me.Button10.Text = "コメント返し管理"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(145, 31)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(82, 20)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "設定を開く"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("AR丸ゴシック体M", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 340)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(988, 22)
        Me.StatusBar1.TabIndex = 15
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(2, 31)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(137, 20)
        Me.Button8.TabIndex = 16
        Me.Button8.Text = "コメントウィンド表示"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(237, 32)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(69, 16)
        Me.CheckBox7.TabIndex = 17
        Me.CheckBox7.Text = "常に手前"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(330, 29)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(137, 20)
        Me.Button11.TabIndex = 21
        Me.Button11.Text = "放送プレビュー"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(346, 3)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(121, 20)
        Me.Button12.TabIndex = 23
        Me.Button12.Text = "ブラウザモード"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'AlertWindow1
        '
        Me.AlertWindow1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AlertWindow1.BackColor2 = System.Drawing.Color.White
        Me.AlertWindow1.MinimumSize = New System.Drawing.Size(10, 10)
        Me.AlertWindow1.Time = 5000
        Me.AlertWindow1.TitleFont = New System.Drawing.Font("MS UI Gothic", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(80, 126)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(45, 43)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 24
        Me.PictureBox2.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(63, 33)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(44, 12)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "Label17"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(63, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 12)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Label16"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(3, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(54, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(304, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 15)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "経過時間:0:00:00"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckBox11)
        Me.Panel1.Controls.Add(Me.Button14)
        Me.Panel1.Controls.Add(Me.TextBox7)
        Me.Panel1.Controls.Add(Me.TextBox6)
        Me.Panel1.Location = New System.Drawing.Point(0, 314)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(528, 22)
        Me.Panel1.TabIndex = 33
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Checked = True
        Me.CheckBox11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox11.Location = New System.Drawing.Point(477, 2)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(42, 16)
        Me.CheckBox11.TabIndex = 3
        Me.CheckBox11.Text = "184"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button14.Location = New System.Drawing.Point(413, 3)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(60, 17)
        Me.Button14.TabIndex = 2
        Me.Button14.Text = "投稿"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(98, 1)
        Me.TextBox7.MaxLength = 60
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(309, 19)
        Me.TextBox7.TabIndex = 1
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(4, 1)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(89, 19)
        Me.TextBox6.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button12)
        Me.Panel2.Controls.Add(Me.Button11)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Location = New System.Drawing.Point(517, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(472, 49)
        Me.Panel2.TabIndex = 34
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CheckBox7)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.ComboBox1)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.TextBox1)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Button8)
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Location = New System.Drawing.Point(1, 2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(515, 54)
        Me.Panel3.TabIndex = 35
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.ColumnHeadersHeight = 25
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.GridColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView1.Location = New System.Drawing.Point(0, 59)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 50
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(993, 282)
        Me.DataGridView1.TabIndex = 30
        Me.DataGridView1.VirtualMode = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.色をつけるToolStripMenuItem, Me.コメントをコピーToolStripMenuItem, Me.IDをコピーToolStripMenuItem, Me.IDから名前を取得ToolStripMenuItem, Me.名前をつけるToolStripMenuItem, Me.ユーザーページを開くToolStripMenuItem, Me.動画を再生するToolStripMenuItem, Me.とりあえずマイリストToolStripMenuItem, Me.アンケートに答えるToolStripMenuItem, Me.表示するビューToolStripMenuItem, Me.フォント設定ToolStripMenuItem, Me.運営コマンドToolStripMenuItem, Me.NGユーザーと追加ToolStripMenuItem, Me.URLを開くToolStripMenuItem, Me.このユーザの放送内コメントToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(198, 334)
        '
        '色をつけるToolStripMenuItem
        '
        Me.色をつけるToolStripMenuItem.Name = "色をつけるToolStripMenuItem"
        Me.色をつけるToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.色をつけるToolStripMenuItem.Text = "色をつける"
        '
        'コメントをコピーToolStripMenuItem
        '
        Me.コメントをコピーToolStripMenuItem.Name = "コメントをコピーToolStripMenuItem"
        Me.コメントをコピーToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.コメントをコピーToolStripMenuItem.Text = "コメントをコピー"
        '
        'IDをコピーToolStripMenuItem
        '
        Me.IDをコピーToolStripMenuItem.Name = "IDをコピーToolStripMenuItem"
        Me.IDをコピーToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.IDをコピーToolStripMenuItem.Text = "IDをコピー"
        '
        'IDから名前を取得ToolStripMenuItem
        '
        Me.IDから名前を取得ToolStripMenuItem.Name = "IDから名前を取得ToolStripMenuItem"
        Me.IDから名前を取得ToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.IDから名前を取得ToolStripMenuItem.Text = "IDから名前を取得"
        '
        '名前をつけるToolStripMenuItem
        '
        Me.名前をつけるToolStripMenuItem.Name = "名前をつけるToolStripMenuItem"
        Me.名前をつけるToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.名前をつけるToolStripMenuItem.Text = "名前をつける"
        '
        'ユーザーページを開くToolStripMenuItem
        '
        Me.ユーザーページを開くToolStripMenuItem.Name = "ユーザーページを開くToolStripMenuItem"
        Me.ユーザーページを開くToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ユーザーページを開くToolStripMenuItem.Text = "ユーザーページを開く"
        '
        '動画を再生するToolStripMenuItem
        '
        Me.動画を再生するToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.メインToolStripMenuItem, Me.メイン音のみToolStripMenuItem, Me.サブToolStripMenuItem, Me.サブ音のみToolStripMenuItem})
        Me.動画を再生するToolStripMenuItem.Name = "動画を再生するToolStripMenuItem"
        Me.動画を再生するToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.動画を再生するToolStripMenuItem.Text = "動画を再生する"
        Me.動画を再生するToolStripMenuItem.Visible = False
        '
        'メインToolStripMenuItem
        '
        Me.メインToolStripMenuItem.Name = "メインToolStripMenuItem"
        Me.メインToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.メインToolStripMenuItem.Text = "メイン"
        '
        'メイン音のみToolStripMenuItem
        '
        Me.メイン音のみToolStripMenuItem.Name = "メイン音のみToolStripMenuItem"
        Me.メイン音のみToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.メイン音のみToolStripMenuItem.Text = "メイン音のみ"
        '
        'サブToolStripMenuItem
        '
        Me.サブToolStripMenuItem.Name = "サブToolStripMenuItem"
        Me.サブToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.サブToolStripMenuItem.Text = "サブ"
        '
        'サブ音のみToolStripMenuItem
        '
        Me.サブ音のみToolStripMenuItem.Name = "サブ音のみToolStripMenuItem"
        Me.サブ音のみToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.サブ音のみToolStripMenuItem.Text = "サブ音のみ"
        '
        'とりあえずマイリストToolStripMenuItem
        '
        Me.とりあえずマイリストToolStripMenuItem.Name = "とりあえずマイリストToolStripMenuItem"
        Me.とりあえずマイリストToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.とりあえずマイリストToolStripMenuItem.Text = "とりあえずマイリスト"
        Me.とりあえずマイリストToolStripMenuItem.Visible = False
        '
        'アンケートに答えるToolStripMenuItem
        '
        Me.アンケートに答えるToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AToolStripMenuItem, Me.BToolStripMenuItem, Me.CToolStripMenuItem, Me.DToolStripMenuItem})
        Me.アンケートに答えるToolStripMenuItem.Name = "アンケートに答えるToolStripMenuItem"
        Me.アンケートに答えるToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.アンケートに答えるToolStripMenuItem.Text = "アンケートに答える"
        Me.アンケートに答えるToolStripMenuItem.Visible = False
        '
        'AToolStripMenuItem
        '
        Me.AToolStripMenuItem.Name = "AToolStripMenuItem"
        Me.AToolStripMenuItem.Size = New System.Drawing.Size(78, 22)
        Me.AToolStripMenuItem.Text = "A"
        Me.AToolStripMenuItem.Visible = False
        '
        'BToolStripMenuItem
        '
        Me.BToolStripMenuItem.Name = "BToolStripMenuItem"
        Me.BToolStripMenuItem.Size = New System.Drawing.Size(78, 22)
        Me.BToolStripMenuItem.Text = "B"
        Me.BToolStripMenuItem.Visible = False
        '
        'CToolStripMenuItem
        '
        Me.CToolStripMenuItem.Name = "CToolStripMenuItem"
        Me.CToolStripMenuItem.Size = New System.Drawing.Size(78, 22)
        Me.CToolStripMenuItem.Text = "C"
        Me.CToolStripMenuItem.Visible = False
        '
        'DToolStripMenuItem
        '
        Me.DToolStripMenuItem.Name = "DToolStripMenuItem"
        Me.DToolStripMenuItem.Size = New System.Drawing.Size(78, 22)
        Me.DToolStripMenuItem.Text = "D"
        Me.DToolStripMenuItem.Visible = False
        '
        '表示するビューToolStripMenuItem
        '
        Me.表示するビューToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.MessageToolStripMenuItem, Me.IDNAMEToolStripMenuItem, Me.TIMEToolStripMenuItem, Me.CommandToolStripMenuItem, Me.NAMEToolStripMenuItem, Me.IDToolStripMenuItem, Me.PreToolStripMenuItem})
        Me.表示するビューToolStripMenuItem.Name = "表示するビューToolStripMenuItem"
        Me.表示するビューToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.表示するビューToolStripMenuItem.Text = "表示するビュー"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Checked = True
        Me.ToolStripMenuItem1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.ToolStripMenuItem1.Text = "No"
        '
        'MessageToolStripMenuItem
        '
        Me.MessageToolStripMenuItem.Checked = True
        Me.MessageToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MessageToolStripMenuItem.Name = "MessageToolStripMenuItem"
        Me.MessageToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.MessageToolStripMenuItem.Text = "Message"
        '
        'IDNAMEToolStripMenuItem
        '
        Me.IDNAMEToolStripMenuItem.Checked = True
        Me.IDNAMEToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IDNAMEToolStripMenuItem.Name = "IDNAMEToolStripMenuItem"
        Me.IDNAMEToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.IDNAMEToolStripMenuItem.Text = "ID&NAME"
        '
        'TIMEToolStripMenuItem
        '
        Me.TIMEToolStripMenuItem.Checked = True
        Me.TIMEToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TIMEToolStripMenuItem.Name = "TIMEToolStripMenuItem"
        Me.TIMEToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.TIMEToolStripMenuItem.Text = "TIME"
        '
        'CommandToolStripMenuItem
        '
        Me.CommandToolStripMenuItem.Checked = True
        Me.CommandToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CommandToolStripMenuItem.Name = "CommandToolStripMenuItem"
        Me.CommandToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.CommandToolStripMenuItem.Text = "Command"
        '
        'NAMEToolStripMenuItem
        '
        Me.NAMEToolStripMenuItem.Checked = True
        Me.NAMEToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NAMEToolStripMenuItem.Name = "NAMEToolStripMenuItem"
        Me.NAMEToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.NAMEToolStripMenuItem.Text = "Name"
        '
        'IDToolStripMenuItem
        '
        Me.IDToolStripMenuItem.Checked = True
        Me.IDToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IDToolStripMenuItem.Name = "IDToolStripMenuItem"
        Me.IDToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.IDToolStripMenuItem.Text = "ID"
        '
        'PreToolStripMenuItem
        '
        Me.PreToolStripMenuItem.Checked = True
        Me.PreToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PreToolStripMenuItem.Name = "PreToolStripMenuItem"
        Me.PreToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.PreToolStripMenuItem.Text = "Pre"
        '
        'フォント設定ToolStripMenuItem
        '
        Me.フォント設定ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.デフォルトに戻すToolStripMenuItem, Me.設定ダイアログToolStripMenuItem})
        Me.フォント設定ToolStripMenuItem.Name = "フォント設定ToolStripMenuItem"
        Me.フォント設定ToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.フォント設定ToolStripMenuItem.Text = "フォント設定"
        '
        'デフォルトに戻すToolStripMenuItem
        '
        Me.デフォルトに戻すToolStripMenuItem.Name = "デフォルトに戻すToolStripMenuItem"
        Me.デフォルトに戻すToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.デフォルトに戻すToolStripMenuItem.Text = "デフォルトに戻す"
        '
        '設定ダイアログToolStripMenuItem
        '
        Me.設定ダイアログToolStripMenuItem.Name = "設定ダイアログToolStripMenuItem"
        Me.設定ダイアログToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.設定ダイアログToolStripMenuItem.Text = "設定ダイアログ"
        '
        '運営コマンドToolStripMenuItem
        '
        Me.運営コマンドToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StopSubToolStripMenuItem, Me.SwpToolStripMenuItem, Me.StopToolStripMenuItem, Me.PlayToolStripMenuItem, Me.コメント表示位置ToolStripMenuItem})
        Me.運営コマンドToolStripMenuItem.Name = "運営コマンドToolStripMenuItem"
        Me.運営コマンドToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.運営コマンドToolStripMenuItem.Text = "運営コマンド"
        Me.運営コマンドToolStripMenuItem.Visible = False
        '
        'StopSubToolStripMenuItem
        '
        Me.StopSubToolStripMenuItem.Name = "StopSubToolStripMenuItem"
        Me.StopSubToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.StopSubToolStripMenuItem.Text = "/stop sub"
        '
        'SwpToolStripMenuItem
        '
        Me.SwpToolStripMenuItem.Name = "SwpToolStripMenuItem"
        Me.SwpToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SwpToolStripMenuItem.Text = "/swap"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.StopToolStripMenuItem.Text = "/stop"
        '
        'PlayToolStripMenuItem
        '
        Me.PlayToolStripMenuItem.Name = "PlayToolStripMenuItem"
        Me.PlayToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PlayToolStripMenuItem.Text = "/play"
        '
        'コメント表示位置ToolStripMenuItem
        '
        Me.コメント表示位置ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.上のみToolStripMenuItem, Me.下のみToolStripMenuItem, Me.上下ToolStripMenuItem, Me.裏流しToolStripMenuItem, Me.通常ToolStripMenuItem})
        Me.コメント表示位置ToolStripMenuItem.Name = "コメント表示位置ToolStripMenuItem"
        Me.コメント表示位置ToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.コメント表示位置ToolStripMenuItem.Text = "コメント表示位置"
        '
        '上のみToolStripMenuItem
        '
        Me.上のみToolStripMenuItem.Name = "上のみToolStripMenuItem"
        Me.上のみToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.上のみToolStripMenuItem.Text = "上のみ"
        '
        '下のみToolStripMenuItem
        '
        Me.下のみToolStripMenuItem.Name = "下のみToolStripMenuItem"
        Me.下のみToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.下のみToolStripMenuItem.Text = "下のみ"
        '
        '上下ToolStripMenuItem
        '
        Me.上下ToolStripMenuItem.Name = "上下ToolStripMenuItem"
        Me.上下ToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.上下ToolStripMenuItem.Text = "上下"
        '
        '裏流しToolStripMenuItem
        '
        Me.裏流しToolStripMenuItem.Name = "裏流しToolStripMenuItem"
        Me.裏流しToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.裏流しToolStripMenuItem.Text = "裏流し"
        '
        '通常ToolStripMenuItem
        '
        Me.通常ToolStripMenuItem.Name = "通常ToolStripMenuItem"
        Me.通常ToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.通常ToolStripMenuItem.Text = "通常"
        '
        'NGユーザーと追加ToolStripMenuItem
        '
        Me.NGユーザーと追加ToolStripMenuItem.Name = "NGユーザーと追加ToolStripMenuItem"
        Me.NGユーザーと追加ToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.NGユーザーと追加ToolStripMenuItem.Text = "NGユーザーに追加"
        Me.NGユーザーと追加ToolStripMenuItem.Visible = False
        '
        'URLを開くToolStripMenuItem
        '
        Me.URLを開くToolStripMenuItem.Name = "URLを開くToolStripMenuItem"
        Me.URLを開くToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.URLを開くToolStripMenuItem.Text = "URLを開く"
        Me.URLを開くToolStripMenuItem.Visible = False
        '
        'このユーザの放送内コメントToolStripMenuItem
        '
        Me.このユーザの放送内コメントToolStripMenuItem.Name = "このユーザの放送内コメントToolStripMenuItem"
        Me.このユーザの放送内コメントToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.このユーザの放送内コメントToolStripMenuItem.Text = "このユーザの放送内コメント"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(847, 210)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(112, 39)
        Me.Button15.TabIndex = 36
        Me.Button15.Text = "ニコ生ＴＯＰページへ"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'AxWindowsMediaPlayer1
        '
        Me.AxWindowsMediaPlayer1.Enabled = True
        Me.AxWindowsMediaPlayer1.Location = New System.Drawing.Point(-1, 146)
        Me.AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1"
        Me.AxWindowsMediaPlayer1.OcxState = CType(resources.GetObject("AxWindowsMediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWindowsMediaPlayer1.Size = New System.Drawing.Size(75, 23)
        Me.AxWindowsMediaPlayer1.TabIndex = 38
        Me.AxWindowsMediaPlayer1.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 59)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(992, 291)
        Me.WebBrowser1.TabIndex = 22
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(56, 100)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(54, 20)
        Me.Button20.TabIndex = 39
        Me.Button20.Text = "Button20"
        Me.Button20.UseVisualStyleBackColor = True
        Me.Button20.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(22, 172)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 36)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "送信先ユーザー</th>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & New String(Global.Microsoft.VisualBasic.ChrW(9), 7) & "<td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & New String(Global.Microsoft.VisualBasic.ChrW(9), 15)
        Me.Label7.Visible = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Button21)
        Me.Panel6.Controls.Add(Me.BSPCOME)
        Me.Panel6.Controls.Add(Me.BSPNAMETEXT)
        Me.Panel6.Controls.Add(Me.BSPComboBox)
        Me.Panel6.Location = New System.Drawing.Point(525, 314)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(464, 22)
        Me.Panel6.TabIndex = 43
        Me.Panel6.Visible = False
        '
        'Button21
        '
        Me.Button21.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button21.Location = New System.Drawing.Point(422, 3)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(38, 17)
        Me.Button21.TabIndex = 42
        Me.Button21.Text = "BSP"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'BSPCOME
        '
        Me.BSPCOME.Location = New System.Drawing.Point(167, 1)
        Me.BSPCOME.Name = "BSPCOME"
        Me.BSPCOME.Size = New System.Drawing.Size(254, 19)
        Me.BSPCOME.TabIndex = 2
        '
        'BSPNAMETEXT
        '
        Me.BSPNAMETEXT.Location = New System.Drawing.Point(79, 1)
        Me.BSPNAMETEXT.Name = "BSPNAMETEXT"
        Me.BSPNAMETEXT.Size = New System.Drawing.Size(85, 19)
        Me.BSPNAMETEXT.TabIndex = 1
        '
        'BSPComboBox
        '
        Me.BSPComboBox.FormattingEnabled = True
        Me.BSPComboBox.Location = New System.Drawing.Point(0, 1)
        Me.BSPComboBox.Name = "BSPComboBox"
        Me.BSPComboBox.Size = New System.Drawing.Size(78, 20)
        Me.BSPComboBox.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 526)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.AxWindowsMediaPlayer1)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Button15)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "NWay ver0.997.10β"
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents anend As System.Windows.Forms.Button
    Friend WithEvents anresult As System.Windows.Forms.Button
    Friend WithEvents ans1 As System.Windows.Forms.TextBox
    Friend WithEvents ans2 As System.Windows.Forms.TextBox
    Friend WithEvents ans3 As System.Windows.Forms.TextBox
    Friend WithEvents ans4 As System.Windows.Forms.TextBox
    Friend WithEvents anstart As System.Windows.Forms.Button
    Friend WithEvents lestcomentCombo As System.Windows.Forms.ComboBox
    Friend WithEvents lestcomentcheck As System.Windows.Forms.CheckBox
    Friend WithEvents lestcomenttext As System.Windows.Forms.TextBox
    Friend WithEvents lestsoundCheck As System.Windows.Forms.CheckBox
    Friend WithEvents lestsoundCombo As System.Windows.Forms.ComboBox
    Friend WithEvents lestsoundfilepath As System.Windows.Forms.TextBox
    Friend WithEvents lestsoundopen As System.Windows.Forms.Button
    Friend WithEvents que As System.Windows.Forms.TextBox
    Friend WithEvents このユーザの放送内コメントToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
