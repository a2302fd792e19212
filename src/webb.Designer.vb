<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class webb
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.戻るToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.進むToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.更新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.マイページToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ニコ生マイページToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ニコ動マイページToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.閉じるToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.戻るToolStripMenuItem, Me.進むToolStripMenuItem, Me.更新ToolStripMenuItem, Me.マイページToolStripMenuItem, Me.閉じるToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(345, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '戻るToolStripMenuItem
        '
        Me.戻るToolStripMenuItem.Name = "戻るToolStripMenuItem"
        Me.戻るToolStripMenuItem.Size = New System.Drawing.Size(38, 20)
        Me.戻るToolStripMenuItem.Text = "戻る"
        '
        '進むToolStripMenuItem
        '
        Me.進むToolStripMenuItem.Name = "進むToolStripMenuItem"
        Me.進むToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.進むToolStripMenuItem.Text = "進む"
        '
        '更新ToolStripMenuItem
        '
        Me.更新ToolStripMenuItem.Name = "更新ToolStripMenuItem"
        Me.更新ToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.更新ToolStripMenuItem.Text = "更新"
        '
        'マイページToolStripMenuItem
        '
        Me.マイページToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ニコ生マイページToolStripMenuItem, Me.ニコ動マイページToolStripMenuItem1})
        Me.マイページToolStripMenuItem.Name = "マイページToolStripMenuItem"
        Me.マイページToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.マイページToolStripMenuItem.Text = "マイページ"
        '
        'ニコ生マイページToolStripMenuItem
        '
        Me.ニコ生マイページToolStripMenuItem.Name = "ニコ生マイページToolStripMenuItem"
        Me.ニコ生マイページToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ニコ生マイページToolStripMenuItem.Text = "ニコ生マイページ"
        '
        'ニコ動マイページToolStripMenuItem1
        '
        Me.ニコ動マイページToolStripMenuItem1.Name = "ニコ動マイページToolStripMenuItem1"
        Me.ニコ動マイページToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ニコ動マイページToolStripMenuItem1.Text = "ニコ動マイページ"
        '
        '閉じるToolStripMenuItem
        '
        Me.閉じるToolStripMenuItem.Name = "閉じるToolStripMenuItem"
        Me.閉じるToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.閉じるToolStripMenuItem.Text = "閉じる"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(0, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(278, 19)
        Me.TextBox1.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(286, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 20)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "表示"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 24)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(345, 294)
        Me.WebBrowser1.TabIndex = 8
        '
        'StatusBar1
        '
        Me.StatusBar1.Font = New System.Drawing.Font("AR丸ゴシック体M", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusBar1.Location = New System.Drawing.Point(0, 300)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(345, 18)
        Me.StatusBar1.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(345, 24)
        Me.Panel1.TabIndex = 17
        '
        'webb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(345, 318)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "webb"
        Me.Text = "ブラウザ"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 戻るToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 進むToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 更新ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 閉じるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents マイページToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents ニコ生マイページToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ニコ動マイページToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
