Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

Public Class LogAndExitTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own main form and its own
    ''' random temporary folder.
    ''' </summary>
    Private ReadOnly Form As Global.uSLC1GUI.MainForm = FreshMainForm()
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' Open Log File from the menu, giving the save dialog a new file in a folder of the test's.
    ''' </summary>
    Private Function OpenLogFile() As String
        Directory.CreateDirectory(Folder)
        Dim log = Path.Combine(Folder, "logfile1.txt")
        ' The menu handler is started without waiting for it, because it stays blocked while the
        ' save dialog is open; the returned task completes only after the dialog has been
        ' answered.
        Dim open = Post(Sub() CallPrivate(Form, "myMenuItemLogFile_Click", Nothing, EventArgs.Empty))
        ' The save dialog counts as a second open form, so a count of two means it is up and can
        ' be driven.
        WaitFor(Function() Application.OpenForms.Count = 2, "the save dialog")
        Run(Sub()
                ' Index 1 is the dialog, since the main form is the only other open form.
                Dim dialog = Application.OpenForms(1)
                ' The list is walked while it grows: each visited control appends its children,
                ' which collects every nested control breadth-first without recursion.
                Dim controls = New List(Of Control) From {dialog}
                Dim i = 0
                While i < controls.Count
                    controls.AddRange(controls(i).Controls.Cast(Of Control)())
                    i += 1
                End While
                ' The file name box is found by the default name the dialog proposes, then
                ' overwritten with a full path so the log lands in the test's own temporary
                ' folder.
                controls.First(Function(c) TypeOf c Is ComboBox AndAlso c.Text = "logfile1.txt").Text = log
                dialog.AcceptButton.PerformClick()
            End Sub)
        ' Waiting for the posted handler to finish ensures the log is open before the caller sends
        ' samples.
        WaitFor(Function() open.IsCompleted, "the log file")
        Return log
    End Function

    <Fact>
    Public Sub CaptureWritesAcceptedSamplesAfterTheHeaderUntilDisabled()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim log = OpenLogFile()
            ' Capture is switched on only after the log is open, so the two samples that follow
            ' are written under the header lines.
            Run(Sub() Form.Capture_Button.PerformClick())
            pty.Sample(512, 256, 0, 0, 0)
            pty.Sample(512, 256, 127, 11, 3)
            ' Both samples must be handled before capture is switched off, or the second could
            ' arrive after the switch and be left out.
            WaitFor(Function() Form.previousserialnumber = 2, "the captured samples")
            Run(Sub() Form.Capture_Button.PerformClick())
            pty.Sample(512, 256, 0, 0, 0)
            ' The third sample is received while capture is off, and the expected file has no line
            ' for it.
            WaitFor(Function() Form.previousserialnumber = 3, "the sample after capture")
            ' The log menu handler runs a second time before the file is read.
            Run(Sub() CallPrivate(Form, "myMenuItemLogFile_Click", Nothing, EventArgs.Empty))
            Assert.Equal({"", "Sample Frequency = 61.25 Hz", "", "PM:512 SM:256 HD:0 SN:1 LSC:0 LSD:0", "PM:512 SM:256 HD:127 SN:2 LSC:11 LSD:3"}, File.ReadAllLines(log))
        End Using
    End Sub

    <Fact>
    Public Sub FinishWithoutChangesAsksNothingAndClosesTheLogAndThePort()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim log = OpenLogFile()
            Run(Sub() Form.Capture_Button.PerformClick())
            pty.Sample(512, 256, 0, 0, 0)
            WaitFor(Function() Form.previousserialnumber = 1, "the captured sample")
            ' No parameters were changed, so no question dialog is awaited and Finish runs
            ' straight through.
            Run(Sub() CallPrivate(Form, "myMenuItemfinish_Click", Nothing, EventArgs.Empty))
            ' Finish must both dispose the form and close the serial port.
            Assert.True(Run(Function() Form.IsDisposed AndAlso Not Form.SerialPort1.IsOpen))
            ' The last captured sample is the file's final line, so nothing was written after it.
            Assert.Equal("PM:512 SM:256 HD:0 SN:1 LSC:0 LSD:0", File.ReadAllLines(log).Last())
        End Using
    End Sub

    <Theory>
    <InlineData("Save_Button")>
    <InlineData("Exit_GUI_Button")>
    <InlineData("Cancel_Button")>
    Public Sub ExitAsksAboutChangedParameters(answer As String)
        Using pty As New Pty()
            pty.Connect(Form)
            Run(Sub()
                    ' Opening the command window and clicking the PG control changes a parameter,
                    ' which the controller sees as a line starting with "36:".
                    CallPrivate(Form, "myMenuItemCommand_Click", Nothing, EventArgs.Empty)
                    CallPrivate(Forms().Command, "PG_NumericUpDown_Click", Nothing, EventArgs.Empty)
                End Sub)
            Assert.StartsWith("36:", pty.Controller.ReadLine())
            ' A cancelled save leaves them changed.
            Dim save = Post(Sub() Forms().Command.Save_User_Parameters_Button.PerformClick())
            WaitFor(Function() Forms().SaveUserParameters.Visible, "the save dialog")
            Run(Sub() CType(Control(Forms().SaveUserParameters, "Cancel_Button"), Button).PerformClick())
            WaitFor(Function() save.IsCompleted, "the cancelled save")
            ' Finish now has a changed parameter, so it shows the save-or-exit question and stays
            ' blocked until a button is pressed.
            Dim finish = Post(Sub() CallPrivate(Form, "myMenuItemfinish_Click", Nothing, EventArgs.Empty))
            WaitFor(Function() Forms().SaveChangedParameters.Visible, "the question")
            Run(Sub() CType(Control(Forms().SaveChangedParameters, answer), Button).PerformClick())
            WaitFor(Function() finish.IsCompleted, "the answer")
            ' Only the save answer sends a "10303:" command to the controller.
            If answer = "Save_Button" Then Assert.StartsWith("10303:", pty.Controller.ReadLine())
            ' Save and Exit both close the form, and Cancel keeps it open.
            Assert.Equal(answer <> "Cancel_Button", Run(Function() Form.IsDisposed))
            ' The pause gives late writes time to arrive, so a zero byte count shows that the
            ' controller got nothing beyond the lines already read.
            Thread.Sleep(200)
            Assert.Equal(0, pty.Controller.BytesToRead)
        End Using
    End Sub

End Class
