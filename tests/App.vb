Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports WindowsApplication1

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as its own Sub Main does (My.Application.Run) on a thread of its own, waits
''' for the main form to show, and hands the test the form and a way to act on its thread.
''' </summary>
Public Class App
    Implements IDisposable

    Public Shared ReadOnly Folder As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Private ReadOnly uiThread As Thread
    Private app As Program
    Private shown As Boolean

    ''' <summary>The program's own application, told when its main form has shown (after its Load).</summary>
    Private Class Program
        Inherits WindowsApplication1.My.MyApplication
        Public Shown As Action
        Protected Overrides Sub OnCreateMainForm()
            MyBase.OnCreateMainForm()
            AddHandler MainForm.Shown, Sub() Shown()
        End Sub
    End Class
    Public Form As Form1
    Private failure As Exception

    ''' <summary>Starts the program; with no config, it starts from empty databases and settings.</summary>
    Public Sub New(Optional config As save = Nothing)
        Environment.CurrentDirectory = Folder
        For Each f As String In {"config.sav", "test.db", "comedata.db"}
            File.Delete(Path.Combine(Folder, f))
        Next
        If config IsNot Nothing Then
            Using sw As New FileStream(Path.Combine(Folder, "config.sav"), FileMode.Create)
                Call New Xml.Serialization.XmlSerializer(GetType(save)).Serialize(sw, config)
            End Using
        End If
        uiThread = New Thread(Sub()
                                  Try
                                      AddHandler Application.ThreadException, Sub(s, e) failure = e.Exception
                                      app = New Program With {.Shown = Sub() shown = True}
                                      app.Run(New String() {})
                                  Catch ex As Exception
                                      failure = ex
                                  End Try
                              End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        Dim limit As Date = Date.Now.AddSeconds(30)
        Do
            Thread.Sleep(100)
            If failure IsNot Nothing Then Throw New Exception("the program did not start", failure)
            If app IsNot Nothing AndAlso app.ApplicationContext IsNot Nothing Then Form = app.ApplicationContext.MainForm
            If Date.Now > limit Then Throw New TimeoutException("the main form did not show")
        Loop Until shown
    End Sub

    ''' <summary>Runs f on the program's thread, as a user's action would, and waits for it.</summary>
    Public Function Ui(Of T)(f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Public Sub Ui(f As Action)
        Form.Invoke(f)
    End Sub

    ''' <summary>Starts f on the program's thread without waiting, for actions that open a dialog.</summary>
    Public Sub Later(f As Action)
        Form.BeginInvoke(f)
    End Sub

    ''' <summary>Waits, letting the program's thread run, until the test's condition holds.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until Ui(condition)
            If failure IsNot Nothing Then Throw New Exception("the program failed", failure)
            If Date.Now > limit Then Throw New TimeoutException("waited in vain")
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The open window of type T, waiting for it to show.</summary>
    Public Function Window(Of T As Form)() As T
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible))
        Return Ui(Function() Application.OpenForms.OfType(Of T)().Last(Function(f) f.Visible))
    End Function

    ''' <summary>Answers the open message box with the button that gives result.</summary>
    Public Sub Answer(caption As String, result As DialogResult)
        Dim boxes = Function() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = caption And f.Visible And f.GetType().Name = "MessageBoxForm")
        WaitFor(Function() boxes().Any())
        Ui(Sub()
               Dim box As Form = boxes().First()
               box.Controls.OfType(Of Button)().First(Function(b) b.DialogResult = result Or b.Text = result.ToString()).PerformClick()
           End Sub)
    End Sub

    ''' <summary>Raises a control's event the way the framework does for the user's input.</summary>
    Public Shared Sub Raise(control As Control, name As String, e As EventArgs)
        control.GetType().GetMethod("On" & name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>Types an lv or co number into TextBox1 and clicks 接続, then waits for the title.</summary>
    Public Sub Connect(number As String)
        Ui(Sub()
               Form.TextBox1.Text = number
               Form.Button1.PerformClick()
           End Sub)
        WaitFor(Function() Form.Label16.Text.StartsWith("放送名"))
    End Sub

    Public Function Rows() As Integer
        Return Ui(Function() Form.DataGridView1.RowCount)
    End Function

    Public Function Cell(row As Integer, column As Integer) As String
        Return Ui(Function() CStr(Form.DataGridView1.Rows(row).Cells(column).Value))
    End Function

    ''' <summary>Waits for a row whose message is text, and gives its index.</summary>
    Public Function RowOf(text As String) As Integer
        Dim found As Integer = -1
        WaitFor(Function()
                    For i As Integer = 0 To Form.DataGridView1.RowCount - 1
                        If CStr(Form.DataGridView1.Rows(i).Cells(1).Value) = text Then found = i
                    Next
                    Return found >= 0
                End Function)
        Return found
    End Function

    ''' <summary>Selects a row as a right click does and opens the grid's menu on it.</summary>
    Public Sub OpenMenu(row As Integer)
        Ui(Sub()
               Form.DataGridView1.ClearSelection()
               Form.DataGridView1.Rows(row).Selected = True
               Form.ContextMenuStrip1.Show(Form.DataGridView1, New Point(5, 5))
           End Sub)
    End Sub

    ''' <summary>The settings the program saved on its last close.</summary>
    Public Shared Function SavedConfig() As save
        Using sr As New FileStream(Path.Combine(Folder, "config.sav"), FileMode.Open)
            Return New Xml.Serialization.XmlSerializer(GetType(save)).Deserialize(sr)
        End Using
    End Function

    Public Shared Function Query(database As String, sql As String) As Object
        Using db As New SQLiteConnection("Data Source=" & Path.Combine(Folder, database))
            db.Open()
            Dim cmd As SQLiteCommand = db.CreateCommand()
            cmd.CommandText = sql
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form.IsHandleCreated Then Ui(Sub() Form.Close())
        ' A program thread still running once its main form has closed (seen after the mylist test's
        ' message boxes) would take the next test's window events from Mono's shared X connection.
        If Not uiThread.Join(5000) Then uiThread.Abort()
        uiThread.Join(20000)
    End Sub
End Class
