Imports System.Runtime.InteropServices
Imports System.Data.SQLite
Imports System.Web
Imports System.Web.HttpUtility
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Dim tcp As New System.Net.Sockets.TcpClient '//ニコニコのtcp接続を管理
    Dim info As New Liveinfo
    ''' <summary>
    ''' A Thread object can be started only once, so running this work again needs a new instance.
    ''' </summary>
    Dim thread As New System.Threading.Thread(AddressOf start) '//ニコニココメントと保存など
    Dim sql As New SQLiteConnection("Data Source=test.db") '//データベースとの接続用関数宣言
    Dim comentsql As New SQLiteConnection("Data Source=comedata.db") '//コメントデータベース
    Dim cmd As SQLiteCommand = sql.CreateCommand()
    Dim comecmd As SQLiteCommand = comentsql.CreateCommand()
    Dim bou As New Bouyomi
    Dim kako As Boolean = True
    ''' <summary>
    ''' The timer starts as soon as the form is constructed: a first runs after 500 ms and then
    ''' every 1000 ms, on a thread-pool thread rather than the UI thread.
    ''' </summary>
    Dim tmr As New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf nowtimetick), Nothing, 500, 1000)
    Dim nusijikan As nusitime = AddressOf nusiyou '//非同期の設定
    Dim scroll2 As scroll1 = AddressOf scroll3
    Dim popup As dougasyutoku2 = AddressOf hyouji
    Public activev As ativeview = AddressOf activecountview
    Public comeh As come = AddressOf adddatagrid
    Dim cometest2 As cometest = AddressOf statusview
    Dim comes2 As comes = AddressOf comentINSERT
    Dim arthread As New System.Threading.Thread(AddressOf saba) '//放送アクティブ時判定スレッド
    Dim ht As New Hashtable
    Dim lvlv As New Hashtable
    Dim ballootipgo As autocone = AddressOf autocone2
    Dim real As realtimetuti = AddressOf tuti
    Dim datagridsort As Integer = 0
    Dim datagridviewsort2 As datagridviewsort = AddressOf datagridviewsortrun
    Dim pop2 As nusiyoucom = AddressOf nusihyouji

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing components throws, so the base form is always disposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
