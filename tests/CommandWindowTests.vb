Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test drives the real forms on the harness's UI thread through Run; with a Pty it plays the
''' controller, reading each command the program writes as code:p1:p2:p3:* and feeding sample lines
''' back through Sample.
''' </summary>
Public Class CommandWindowTests

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test starts with old forms disposed, the
    ''' Command instance cleared and a new main window shown.
    ''' </summary>
    Private ReadOnly Form As Global.uSLC1GUI.MainForm = FreshMainForm()

    ''' <summary>
    ''' Opens the Command window from the menu, as the program does.
    ''' </summary>
    Private Function OpenCommand() As Global.uSLC1GUI.Command
        Return Run(Function()
                       CallPrivate(Form, "myMenuItemCommand_Click", Nothing, EventArgs.Empty)
                       ' FreshMainForm cleared this default instance, so no Command window from an
                       ' earlier test comes back.
                       Return Forms().Command
                   End Function)
    End Function

    <Fact>
    Public Sub StateParametersAndStateChangeReachThePort()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            Run(Sub()
                    command.ComboBox_State.SelectedIndex = 2
                    Assert.Equal("Heater Drive", command.Param2_Label.Text)
                    command.Send_State_Parameters_Button.PerformClick()
                End Sub)
            ' Index 2 gives code 10 + 2 = 12, then the window's two values, 300 and 255, and a
            ' zero.
            Assert.Equal("12:300:255:0:*", pty.Controller.ReadLine())
            WaitFor(Function() command.Message_Textbox1.Text = "12:300:255:0:*", "Firmware Directive Sent")
            Run(Sub()
                    command.ComboBox_State.SelectedIndex = 5
                    command.Send_State_Change_Button.PerformClick()
                End Sub)
            ' A state change uses 20 + index, so index 5 sends 25.
            Assert.Equal("25:3000:1:250:*", pty.Controller.ReadLine())
        End Using
    End Sub

    <Fact>
    Public Sub LockTypeAndSideSendTheControlRegister()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            Run(Sub() command.ComboBox_Lock_Type.SelectedIndex = 1)
            ' Each combo sends the whole control register as code 41: type index 1 gives 2, and
            ' side index 1 adds 1, making 3.
            Assert.Equal("41:2:0:0:*", pty.Controller.ReadLine())
            Run(Sub() command.ComboBox_Lock_Side.SelectedIndex = 1)
            Assert.Equal("41:3:0:0:*", pty.Controller.ReadLine())
            Run(Sub()
                    Assert.Equal("Intensity P-Mode", Form.Lock_Type_Value.Text)
                    Assert.Equal("Blue (Shorter)", Form.Lock_Side_Value.Text)
                    Assert.Equal("Reference Level:", Form.Offset_Intensity_Label.Text)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ModeOffsetAndReferenceLevelAreClampedAndSentTogether()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            Run(Sub()
                    command.Offset_TextBox.Text = "3"
                    CallPrivate(command, "Mode_Offset_TextBox_click", command.Offset_TextBox, EventArgs.Empty)
                    Assert.Equal("2.50", command.Offset_TextBox.Text)
                    Assert.Equal("2.50", Form.Offset_Intensity_Value.Text)
                End Sub)
            ' Offset and reference level go together in code 40, offset first, so 511 is the
            ' untouched reference level. The counts in this file fit volts × 1023 / 5, rounded:
            ' 2.5 gives 512.
            Assert.Equal("40:512:511:0:*", pty.Controller.ReadLine())
            Run(Sub()
                    command.Intensity_TextBox.Text = "0.1"
                    CallPrivate(command, "Mode_intensity_TextBox_click", command.Intensity_TextBox, EventArgs.Empty)
                    Assert.Equal("0.25", command.Intensity_TextBox.Text)
                End Sub)
            ' 0.1 is raised to 0.25, which is 51 counts, and the offset's 512 is sent again.
            Assert.Equal("40:512:51:0:*", pty.Controller.ReadLine())
        End Using
    End Sub

    <Fact>
    Public Sub ModeMinimumIsKeptOneVoltUnderTheMaximum()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            Run(Sub()
                    command.PModeMax_TextBox.Text = "3"
                    CallPrivate(command, "PModeMax_TextBox_click", command.PModeMax_TextBox, EventArgs.Empty)
                End Sub)
            Assert.Equal("32:614:0:0:*", pty.Controller.ReadLine())
            Run(Sub()
                    command.PModeMin_TextBox.Text = "2.5"
                    CallPrivate(command, "PModeMinTextbox_click", command.PModeMin_TextBox, EventArgs.Empty)
                    ' 2.5 would sit less than a volt below the maximum of 3, so it becomes 3 − 1 =
                    ' 2.00, sent as 409 with code 31.
                    Assert.Equal("2.00", command.PModeMin_TextBox.Text)
                End Sub)
            Assert.Equal("31:409:0:0:*", pty.Controller.ReadLine())
        End Using
    End Sub

    <Fact>
    Public Sub GainSendsItsCode()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            Run(Sub()
                    command.IG_NumericUpDown.Value = 25
                    CallPrivate(command, "IG_NumericUpDown_Click", command.IG_NumericUpDown, EventArgs.Empty)
                End Sub)
            Assert.Equal("37:25:0:0:*", pty.Controller.ReadLine())
            ' The main form keeps the code of the last parameter sent.
            Assert.Equal(37, Run(Function() Form.ParametersHaveChanged))
            ' The box shows the command the controller reports, not the one sent.
            pty.Sample(512, 512, 0, 101, 36)
            WaitFor(Function() command.TextBox_Command.Text = "36", "the monitored command")
        End Using
    End Sub

    <Fact>
    Public Sub MemoryDialogsSendTheirCodesOnConfirmAndNothingOnCancel()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            ' Each use asks for the default instance, as the Command window does.
            Dim memory = {(command.Load_Default_Parameters_Button, "10101", New Func(Of Form)(Function() Forms().LoadDefaultParameters)),
                          (command.Load_User_Parameters_Button, "10202", New Func(Of Form)(Function() Forms().LoadUserParameters)),
                          (command.Save_User_Parameters_Button, "10303", New Func(Of Form)(Function() Forms().SaveUserParameters))}
            For Each entry In memory
                For Each answer In {"Cancel_Button", "Confirm_Button"}
                    ' Posted, since the click shows a modal dialog and Run would not return until
                    ' it closed.
                    Dim click = Post(Sub() entry.Item1.PerformClick())
                    WaitFor(Function() entry.Item3().Visible, entry.Item2)
                    ' Invoke still gets through while the dialog is up, because its modal loop
                    ' handles messages.
                    Run(Sub() CType(Control(entry.Item3(), answer), Button).PerformClick())
                    ' The posted click completes once the dialog has closed and its handler has
                    ' returned.
                    WaitFor(Function() click.IsCompleted, entry.Item2 & " closed")
                Next
                ' Both answers would start with the same code, so only the empty buffer after the
                ' pause below shows that Cancel sent nothing.
                Assert.StartsWith(entry.Item2 & ":", pty.Controller.ReadLine())
            Next
            Thread.Sleep(200)
            Assert.Equal(0, pty.Controller.BytesToRead)
        End Using
    End Sub

    <Fact>
    Public Sub RegisterSetReceivedRefillsTheCommandWindow()
        Using pty As New Pty()
            pty.Connect(Form)
            Dim command = OpenCommand()
            ' Register i arrives as code 130 + i; against the controller's defaults, register 1 is
            ' 205, 6 is 3, 9 is 20 and 30 is 204.
            Dim registers = {0, 205, 0, 1023, 1023, 140, 3, 16, 1, 20, 10, 0, 1200, 1800, 300, 200, 150, 3000, 3600, 1200, 0, 255, 255, 127, 0, 127, 0, 0, 0, 0, 204, 0}
            For i As Integer = 0 To 31
                pty.Sample(512, 512, 0, 130 + i, registers(i))
            Next
            ' Register 9 fills PG_NumericUpDown with 20, and register 1, 205 counts, fills
            ' PModeMin_TextBox as 1.00.
            WaitFor(Function() command.PG_NumericUpDown.Value = 20 AndAlso command.PModeMin_TextBox.Text = "1.00", "the registers")
            Run(Sub()
                    Assert.Equal("Intensity P-Mode", command.ComboBox_Lock_Type.Text)
                    Assert.Equal("Intensity P-Mode", Form.Lock_Type_Value.Text)
                    Assert.Equal("Blue (Shorter)", Form.Lock_Side_Value.Text)
                    Assert.Equal("1.00", Form.Offset_Intensity_Value.Text)
                    ' Register 6 is the control register, so 3 gives the lock type and side that
                    ' code 41 sent in the test above; register 30, 204 counts, also shows as 1.00.
                    Assert.Equal(3, Form.Control_Register)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingAndReopeningRestoresTheWindowFromTheHoldFields()
        Dim command = OpenCommand()
        Run(Sub()
                command.ComboBox_State.SelectedIndex = 3
                command.Param2_NumericUpDown.Value = 40
                command.Command_Close_Button.PerformClick()
            End Sub)
        ' NotSame below shows this is a new window; its state, 3, and second parameter, 40, come
        ' back from the main form.
        Dim reopened = OpenCommand()
        Run(Sub()
                Assert.NotSame(command, reopened)
                Assert.Equal("Locking", reopened.ComboBox_State.Text)
                Assert.Equal("Lock Valid Duration", reopened.Param1_Label.Text)
                Assert.Equal(40D, reopened.Param2_NumericUpDown.Value)
                Assert.Equal(3, Form.CommandState)
            End Sub)
    End Sub

    <Fact>
    Public Sub DiagnosticsCheckBoxShowsAndHidesTheDiagReadouts()
        Dim command = OpenCommand()
        Run(Sub()
                command.Diags_Visible_CheckBox.Checked = True
                Assert.True(Form.Diag1_Value.Visible AndAlso Form.Diag0_Label.Visible)
                command.Diags_Visible_CheckBox.Checked = False
                Assert.False(Form.Diag1_Value.Visible OrElse Form.Diag0_Label.Visible)
            End Sub)
    End Sub

End Class
