Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the forms on one thread with a message loop, as the program does; a test waits on it from outside.
' Each test gets a fresh current folder and its own service stand-in on a free loopback port.
Public MustInherit Class Ui
    Implements IDisposable

    Private Shared ReadOnly context As SynchronizationContext = StartLoop()
    Protected Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "mitenex-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Service As New Stubs.Server(0, Path.Combine(Root, "stubs", "Server", "data"), Root)
    Private ReadOnly forms As New List(Of Form)

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
        Service.Start()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", Service.Port)
    End Sub

    Private Shared Function StartLoop() As SynchronizationContext
        Dim ready As New ManualResetEvent(False)
        Dim found As SynchronizationContext = Nothing
        Dim loopThread As New Thread(Sub()
                                         found = New WindowsFormsSynchronizationContext()
                                         SynchronizationContext.SetSynchronizationContext(found)
                                         AddHandler Application.ThreadException, Sub(s, e) Console.Error.WriteLine(e.Exception)
                                         ready.Set()
                                         Application.Run()
                                     End Sub)
        loopThread.IsBackground = True
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.Start()
        ready.WaitOne()
        Return found
    End Function

    Private Shared Function FindRoot(dir As String) As String
        Do Until Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return dir
    End Function

    ' Runs f on the forms' thread and returns its result
    Protected Shared Function Run(Of T)(f As Func(Of T)) As T
        Dim result As T
        Dim failure As Exception = Nothing
        context.Send(Sub()
                         Try
                             result = f()
                         Catch ex As Exception
                             failure = ex
                         End Try
                     End Sub, Nothing)
        If failure IsNot Nothing Then Throw New Exception("on the forms' thread", failure)
        Return result
    End Function

    Protected Shared Sub Run(a As Action)
        Run(Function()
                a()
                Return True
            End Function)
    End Sub

    ' Starts a on the forms' thread without waiting, for what opens a modal dialog
    Protected Shared Sub Post(a As Action)
        context.Post(Sub() a(), Nothing)
    End Sub

    Protected Shared Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until Run(condition)
            Assert.True(DateTime.Now < until, "timed out")
            Thread.Sleep(100)
        Loop
    End Sub

    ' A Form1 started in the current folder, as the program starts it
    Protected Function Start() As Form1
        Return Run(Function()
                       Dim f As New Form1()
                       forms.Add(f)
                       f.Show()
                       Return f
                   End Function)
    End Function

    Protected Sub Close(f As Form1)
        Run(Sub() f.Close())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub() forms.ForEach(Sub(f) f.Dispose()))
        Directory.SetCurrentDirectory(Path.GetTempPath())
    End Sub
End Class
