Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the forms on one thread of their own with a message loop, as the program does: the VB
''' default form instances (MainForm, Command, ...) belong to the thread that first touches them.
''' </summary>
Friend Module Ui

    Private ReadOnly Marshal As Control = StartUiThread()

    Private Function StartUiThread() As Control
        Dim ready As New ManualResetEventSlim()
        Dim made As Control = Nothing
        Dim thread As New Thread(Sub()
                                     made = New Control()
                                     made.CreateControl()
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        ready.Wait()
        Return made
    End Function

    Public Function Forms() As Global.uSLC1GUI.My.MyProject.MyForms
        Return Global.uSLC1GUI.My.MyProject.Forms
    End Function

    Public Sub Run(action As Action)
        Marshal.Invoke(action)
    End Sub

    Public Function Run(Of T)(func As Func(Of T)) As T
        Return CType(Marshal.Invoke(func), T)
    End Function

    ''' <summary>
    ''' For what shows a modal dialog: the UI thread stays in it until the test answers.
    ''' </summary>
    Public Function Post(action As Action) As IAsyncResult
        Return Marshal.BeginInvoke(action)
    End Function

    Public Sub WaitFor(condition As Func(Of Boolean), what As String)
        Dim deadline = DateTime.Now.AddSeconds(10)
        While Not Run(condition)
            If DateTime.Now > deadline Then Throw New Xunit.Sdk.XunitException("Timed out waiting for " & what)
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Calls a handler or routine of the form that is not public, as its event would.
    ''' </summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    ''' <summary>
    ''' A control of a form by its name (WithEvents controls are properties).
    ''' </summary>
    Public Function Control(target As Object, name As String) As Object
        Return target.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target)
    End Function

    ''' <summary>
    ''' Disposes every open form and the Command and About instances, so that the next use of a default instance makes it anew, and
    ''' shows a new main window as the program does at start.
    ''' </summary>
    Public Function FreshMainForm() As Global.uSLC1GUI.MainForm
        Return Run(Function()
                       For Each form In Application.OpenForms.Cast(Of Form)().ToList()
                           form.Dispose()
                       Next
                       Forms().Command = Nothing
                       Forms().About = Nothing
                       Forms().MainForm.Show()
                       Return Forms().MainForm
                   End Function)
    End Function

End Module

''' <summary>
''' A pseudo-terminal pair made by socat: the program opens one end as its serial port, the test
''' plays the controller on the other.
''' </summary>
Friend Class Pty
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Socat As Process
    Public ReadOnly Controller As SerialPort
    Public ReadOnly ProgramEnd As String = Path.Combine(Folder, "program")
    Private SerialNumber As Integer = 0
    Private Connected As Global.uSLC1GUI.MainForm

    Public Sub New()
        Directory.CreateDirectory(Folder)
        Socat = Process.Start("socat", "pty,link=" & ProgramEnd & ",rawer pty,link=" & Path.Combine(Folder, "controller") & ",rawer")
        Dim deadline = DateTime.Now.AddSeconds(10)
        While Not (File.Exists(ProgramEnd) AndAlso File.Exists(Path.Combine(Folder, "controller"))) AndAlso DateTime.Now < deadline
            Thread.Sleep(20)
        End While
        Controller = New SerialPort(Path.Combine(Folder, "controller")) With {.ReadTimeout = 5000, .NewLine = vbLf}
        Controller.Open()
    End Sub

    ''' <summary>
    ''' Connects the main window through the port item the program would list, as a click on it.
    ''' </summary>
    Public Sub Connect(form As Global.uSLC1GUI.MainForm)
        Connected = form
        Run(Sub() CallPrivate(form, "Comport_Click", New MenuItem(ProgramEnd), EventArgs.Empty))
    End Sub

    ''' <summary>
    ''' Sends one sample line with the next serial number.
    ''' </summary>
    Public Sub Sample(p As Integer, s As Integer, heater As Integer, code As Integer, data As Integer)
        SerialNumber += 1
        Controller.Write(String.Join(" ", p, s, heater, SerialNumber, code, data) & vbLf)
    End Sub

    ''' <summary>
    ''' The program's port closes first: after a hang-up Mono's ReadLine returns empty lines.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Connected IsNot Nothing Then Run(Sub() Connected.SerialPort1.Close())
        Socat.Kill()
        Socat.WaitForExit()
        Controller.Dispose()
    End Sub

End Class
