' Declares the controls and components of Form1 as Friend WithEvents fields, so other code in the
' same assembly can use them and handlers in Form1 can bind to their events with Handles clauses.
' Each field holds Nothing until it is assigned. Assigning a new object to a WithEvents field
' moves its Handles bindings to that object. Option Explicit On makes every variable in this file
' need a declaration.
Option Explicit On
Imports System.Data.SQLite
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net.Mail
Imports System.Web
Imports System.Security.Cryptography
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is a Windows Forms timer, so its Tick event runs on the UI thread, and Tick handlers
    ''' can use the controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Menu item fields keep their non-ASCII identifiers, so any Handles clause or other reference
    ''' must spell them exactly the same.
    ''' </summary>
    Friend WithEvents 貼り付けて接続ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IDコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents URLでコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 貼り付けToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 切り取りToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents すべて選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Button16 As System.Windows.Forms.Button
    ''' <summary>
    ''' This is an ActiveX wrapper, so its type comes from the AxWMPLib interop assembly rather than
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents AxWindowsMediaPlayer1 As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so code there must not touch controls. ProgressChanged
    ''' and RunWorkerCompleted are raised back on the UI thread. Calling RunWorkerAsync while IsBusy
    ''' is true throws InvalidOperationException, so five separate workers let five jobs run at
    ''' once.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker5 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents コメントをコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IDをコピーToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 色をつけるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IDから名前を取得ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 名前をつけるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 動画を再生するToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
