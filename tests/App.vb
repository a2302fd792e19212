Imports System.IO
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
    Private app As WindowsApplication1.My.MyApplication
    Public Form As Form1
    Private failure As Exception

    Public Sub New(Optional keepConfig As Boolean = False)
        Environment.CurrentDirectory = Folder
        If Not keepConfig Then File.Delete(Path.Combine(Folder, "config.sav"))
        uiThread = New Thread(Sub()
                            Try
                                AddHandler Application.ThreadException, Sub(s, e) failure = e.Exception
                                app = New WindowsApplication1.My.MyApplication()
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
            If app IsNot Nothing AndAlso app.ApplicationContext IsNot Nothing Then Form = app.ApplicationContext.MainForm
            If failure IsNot Nothing Then Throw New Exception("the program did not start", failure)
            If Date.Now > limit Then Throw New TimeoutException("the main form did not show")
        Loop Until Form IsNot Nothing AndAlso Form.IsHandleCreated AndAlso Form.Visible
        ' Under Mono the form shows before its Load has run; Load binds the grid.
        WaitFor(Function() Form.DataGridView1.DataSource IsNot Nothing)
        If failure IsNot Nothing Then Throw New Exception("the program failed", failure)
    End Sub

    ''' <summary>Runs f on the program's thread, as a user's click would.</summary>
    Public Function Ui(Of T)(f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    Public Sub Ui(f As Action)
        Form.Invoke(f)
    End Sub

    ''' <summary>Waits, letting the program's thread run, until the test's condition holds.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until Ui(condition)
            If Date.Now > limit Then Throw New TimeoutException("waited in vain")
            Thread.Sleep(100)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form.IsHandleCreated Then Ui(Sub() Form.Close())
        uiThread.Join(20000)
    End Sub
End Class
