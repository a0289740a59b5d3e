Imports System.Timers
Imports System.Threading
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class MainForm

    ' This entire block of code handles the serial data just
    ' as it is read from the serial port and translated to ASCII.

    Private Sub SetText(ByVal [text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Chart1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText)
            ' Invoke is synchronous, so the reading thread waits here until the UI thread has
            ' handled the whole chunk, the IgnoreCount step at the end of this method included.
            Me.Invoke(d, New Object() {[text]})
            Return
        Else
            ' This Try wraps the whole loop, so a parse exception on one line also drops every
            ' later line in the same chunk.
            Try


                ' A chunk can hold several lines, and its first or last line may be only part of a
                ' line. Such pieces fail the six-field test below and are dropped, not joined with
                ' the next chunk.
                Dim lines As [String]() = [text].Split(vbLf.ToCharArray)
                Dim words As [String]()
                For x As Integer = 0 To lines.Length - 1
                    'Split the current line by spaces
                    words = lines(x).Split(" ".ToCharArray)
                    ' A line must hold exactly six single-space-separated fields: P-mode counts,
                    ' S-mode counts, heater counts, sample serial number, low-speed code and
                    ' low-speed data. A doubled space adds an empty field and rejects the line.
                    If words.Length.Equals(6) Then
                        ' This scales a 10-bit count to 0..5 V, and VB "/" divides in floating
                        ' point, e.g. 512 * 5 / 1023 ≈ 2.502 V.
                        Pmode = (Convert.ToInt64(words(0)) * 5) / 1023
                        Smode = (Convert.ToInt64(words(1)) * 5) / 1023
                        ModeDifference = Pmode - Smode 'this is the LoopDifference coming out of the microcontroller card. It is in the factory Pmode - Smode TESTPOINT format 
                        'Depending on the microcontroller feedback command, the user interface ModeDifferenceValue may be calculated differently
                        'If the feedback command bits equal 0, ModeDifferenceValue = ModeDifference + Offset
                        'If the feedback command bits equal 2, ModeDifferenceValue = Pmode - Intensity
                        'If the feedback command bits equal 4, ModeDifferenceValue = Smode - Intensity
                        If ((Control_Register And 6) = 0) Then
                            ' Offset and Intensity are in the same 0..1023 count scale and are
                            ' converted to volts the same way.
                            ModeDifferenceValue = ModeDifference + (Offset * 5) / 1023
                        ElseIf ((Control_Register And 6) = 2) Then
                            ModeDifferenceValue = Pmode - (Intensity * 5) / 1023
                        ElseIf ((Control_Register And 6) = 4) Then
                            ModeDifferenceValue = Smode - (Intensity * 5) / 1023
                        End If
                        ' Heater counts are scaled so that 255 gives 100 %, e.g. 255 * 4 / 1020 *
                        ' 100 = 100.
                        Heater = ((Convert.ToInt64(words(2)) * 4) / 1020) * 100
                        ' SampleFrequency stays at its initial value until low-speed code 8
                        ' arrives. Floating-point division by zero gives Infinity or NaN here
                        ' rather than an exception.
                        TotalTime = (Convert.ToInt64(words(3)) / SampleFrequency)

                        'If we are able to capture data, do so now.
                        If ((Capture_Enable = 1) And (Capture_Flag = 1) And (IgnoreCount = 0)) Then
                            ' Raw fields are logged before any conversion. This needs an open log
                            ' file (Capture_Enable), capture switched on (Capture_Flag), and no
                            ' ignore window after a zero.
                            captureFile.Write("PM:" + words(0) + " SM:" & words(1) + " HD:" & words(2) + " SN:" & words(3) + " LSC:" & words(4) + " LSD:" & words(5) + vbCrLf)
                        End If
                        LowSpeedCode = Convert.ToInt32(words(4))
                        LowSpeedData = Convert.ToInt32(words(5))
                        ' Codes 130..161 fill LCB(0) to LCB(31). LoadLCBFlag is set only when the
                        ' last register, code 161, arrives.
                        If (LowSpeedCode >= 130 And LowSpeedCode < 162) Then
                            LCB(LowSpeedCode - 130) = LowSpeedData
                            If LowSpeedCode = 161 Then
                                Command.LoadLCBFlag = 1
                            End If
                        ElseIf (LowSpeedCode = 8) Then
                            ' The data is in hundredths of a hertz, e.g. 5000 gives 50.
                            SampleFrequency = (LowSpeedData / 100)
                        ElseIf (LowSpeedCode = 10) Then
                            FirmwareVersion = LowSpeedData
                        ElseIf (LowSpeedCode = 11) Then
                            ' PreviousState is kept so that code 15 can detect a change from state
                            ' 3 to state 5.
                            PreviousState = State
                            State = LowSpeedData
                        ElseIf (LowSpeedCode = 15) Then
                            'don't reset LockTime if already on run screen and loop not closed
                            If ((LockTime = 0 And State = 5) Or (PreviousState = 3 And State = 5)) Then
                                LockTime = (LowSpeedData / 10)
                                Lockflag = 1
                            End If

                        ElseIf LowSpeedCode = 20 Then
                            REFCount = LowSpeedData
                        ElseIf LowSpeedCode = 101 Then
                            Command.CommandMon = LowSpeedData
                        ElseIf LowSpeedCode = 102 Then
                            Command.Param1Mon = LowSpeedData 'depreciated
                        ElseIf LowSpeedCode = 103 Then  'depreciated
                            Command.Param2Mon = LowSpeedData
                        ElseIf LowSpeedCode = 104 Then
                            Command.Param3Mon = LowSpeedData
                        ElseIf LowSpeedCode = 110 Then
                            Command.Value0mon = LowSpeedData
                        ElseIf LowSpeedCode = 111 Then
                            Command.Value1Mon = LowSpeedData
                        ElseIf LowSpeedCode = 112 Then
                            Command.Value2Mon = LowSpeedData
                        ElseIf LowSpeedCode = 113 Then
                            Command.Value3Mon = LowSpeedData
                        ElseIf LowSpeedCode = 121 Then
                            DP32PRCCounts = LowSpeedData
                        ElseIf LowSpeedCode = 122 Then
                            DP32COMCounts = LowSpeedData

                        End If
                    
                        ' The displayed quantity is chosen by the button ForeColor that the mode
                        ' button handlers set. Changing those colours changes what is shown here.
                        If Pmode_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText) Then
                            currentValue = Pmode
                        ElseIf Smode_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText) Then
                            currentValue = Smode
                        ElseIf Loop_Difference_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText) Then
                            currentValue = ModeDifference
                        ElseIf Heater_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText) Then
                            currentValue = Heater 'measured in percentage
                        End If

                        'record the current value in case there is a suspend..

                        displayValue = currentValue
                        previousValue = currentValue

                        If (IgnoreCount = 0) Then
                            ' Zeroing waits until IgnoreCount is 0, so the chunk that arrives
                            ' right after the Zero button is not used.
                            If (needsInitialZero = 1) Then
                                'If the readings need to be zeroed after a long suspend.. start from scratch
                                PmodeAverage = currentPmodeValue
                                SmodeAverage = currentSmodeValue
                                ModeDifferenceAverage = currentModeDifferenceValue
                                HeaterAverage = currentHeaterValue

                                averagingFromCurrentPmode = 0
                                averagingFromPreviousPmode = 0

                                averagingFromCurrentSmode = 0
                                averagingFromPreviousSmode = 0

                                averagingFromCurrentModeDifference = 0
                                averagingFromPreviousModeDifference = 0

                                averagingFromCurrentHeater = 0
                                averagingFromPreviousHeater = 0

                                SuspendPmodeCurrentValue = 0
                                SuspendSmodeCurrentValue = 0
                                SuspendModeDifferenceCurrentValue = 0
                                SuspendHeaterCurrentValue = 0

                                previousPmodeValue = currentPmodeValue
                                previousSmodeValue = currentSmodeValue
                                previousModeDifferenceValue = currentModeDifferenceValue
                                previousHeaterValue = currentHeaterValue

                                ' A zero also ends a suspend and clears ErrorFlag.
                                If Suspend.Text.Equals("Resume") Then
                                    Suspend.Text = "Suspend"
                                    Suspend.BackgroundImage = My.Resources.InActiveButton4
                                    Suspend.ForeColor = Color.FromKnownColor(KnownColor.Black)
                                    SuspendFlag = 0
                                    ErrorFlag = 0

                                End If

                                needsInitialZero = 0
                            End If
                        End If

                        Try
                            ' If this conversion or subtraction throws, serialnumberdifference
                            ' keeps the value from the previous line, and that value decides the
                            ' branch below.
                            serialnumberdifference = Convert.ToUInt64(words(3)) - previousserialnumber
                        Catch excpt As Exception
                        End Try

                        ' Only a sample whose serial number is exactly one above the last one is
                        ' averaged and queued for the chart. Duplicates and gaps are only reported
                        ' on the console.
                        If (serialnumberdifference = 1) Then
                            ' While suspended the averages are frozen. Each average is an
                            ' exponential moving average with weight averagingValue / 1000 on the
                            ' old value. With 900, for example, the new average is 0.9 * old + 0.1
                            ' * (reading - zero adjustment). 0 means no smoothing, and 1000
                            ' freezes the average.
                            If SuspendFlag = 0 Then
                                'This is where the averaging is done
                                'record the previous PmodeAverage value
                                PreviousPmodeAverage = PmodeAverage
                                'this is the average from previous values
                                averagingFromPreviousPmode = (averagingValue / 1000) * PmodeAverage
                                'this is the value from the present Pmode reading
                                averagingFromCurrentPmode = (1 - averagingValue / 1000) * (Pmode - zeropmodeAdjustment)
                                'the average is the sum of both the above terms
                                PmodeAverage = averagingFromPreviousPmode + averagingFromCurrentPmode

                                'repeat for Smode
                                'record the previous SmodeAverage value
                                PreviousSmodeAverage = SmodeAverage
                                'this is the average from previous values
                                averagingFromPreviousSmode = (averagingValue / 1000) * SmodeAverage
                                'this is the value from the present Smode reading
                                averagingFromCurrentSmode = (1 - averagingValue / 1000) * (Smode - zerosmodeAdjustment)
                                'the average is the sum of both the above terms
                                SmodeAverage = averagingFromPreviousSmode + averagingFromCurrentSmode

                                'repeat for ModeDifference
                                'record the previous ModeDifferenceAverage value
                                PreviousModeDifferenceAverage = ModeDifferenceAverage
                                'this is the average from previous values
                                averagingFromPreviousModeDifference = (averagingValue / 1000) * ModeDifferenceAverage
                                'this is the value from the present ModeDifference reading
                                averagingFromCurrentModeDifference = (1 - averagingValue / 1000) * (ModeDifferenceValue - zeroModeDifferenceAdjustment)
                                'the average is the sum of both the above terms
                                ModeDifferenceAverage = averagingFromPreviousModeDifference + averagingFromCurrentModeDifference

                                'repeat for Heater
                                'record the previous HeaterAverage value
                                PreviousHeaterAverage = HeaterAverage
                                'this is the average from previous values
                                averagingFromPreviousHeater = (averagingValue / 1000) * HeaterAverage
                                'this is the value from the present Heater reading
                                averagingFromCurrentHeater = (1 - averagingValue / 1000) * (Heater - zeroheaterAdjustment)
                                'the average is the sum of both the above terms
                                HeaterAverage = averagingFromPreviousHeater + averagingFromCurrentHeater

                                ' Points are queued only while the graph is on, which this button
                                ' shows as "Disable Graph". All four quantities are queued with
                                ' the same chartcounter as x, whichever one is being displayed.
                                If GraphControl.Text.Equals("Disable Graph") Then
                                    If IgnoreCount = 0 Then
                                        graphQueuexPmode.Enqueue(chartcounter)
                                        If Graph_Averaging_CheckBox.Checked = False Then
                                            graphQueueyPmode.Enqueue(Pmode)
                                        Else
                                            graphQueueyPmode.Enqueue(PmodeAverage)
                                        End If
                                        graphQueuexSmode.Enqueue(chartcounter)
                                        If Graph_Averaging_CheckBox.Checked = False Then
                                            graphQueueySmode.Enqueue(Smode)
                                        Else
                                            graphQueueySmode.Enqueue(SmodeAverage)
                                        End If
                                        graphQueuexModeDifference.Enqueue(chartcounter)
                                        If Graph_Averaging_CheckBox.Checked = False Then
                                            graphQueueyModeDifference.Enqueue(ModeDifferenceValue)
                                        Else
                                            graphQueueyModeDifference.Enqueue(ModeDifferenceAverage)
                                        End If
                                        graphQueuexHeater.Enqueue(chartcounter)
                                        If Graph_Averaging_CheckBox.Checked = False Then
                                            graphQueueyHeater.Enqueue(Heater)
                                        Else
                                            graphQueueyHeater.Enqueue(HeaterAverage)
                                        End If
                                        chartcounter = chartcounter + 1
                                    End If
                                End If
                            End If
                        ElseIf serialnumberdifference = 0 Then
                            Console.Write(" sample duplicate" + vbCrLf)
                        Else
                            ' The gap excludes the new sample itself, e.g. 100 after 97 reports 2
                            ' skipped.
                            Console.Write((Convert.ToUInt64(words(3)) - previousserialnumber - 1).ToString + " sample(s) number skipped" + vbCrLf)
                        End If

                    Else
                        ' An empty line, such as the one after a trailing line feed, also lands
                        ' here with length 1.
                        Console.Write("values.length incorrect " + words.Length.ToString + vbCrLf)
                    End If

                    Try
                        ' This runs for every line, including rejected ones. A line with fewer
                        ' than four fields throws here and keeps the old number, but a garbled
                        ' line whose fourth field parses still moves it on.
                        previousserialnumber = Convert.ToUInt64(words(3))
                    Catch excpt As Exception
                    End Try
                Next

            Catch excpt As Exception
            End Try
        End If
        ' This runs on the UI thread only, once a chunk. It counts chunks, not lines, and the Else
        ' clamps any negative value back to 0.
        If IgnoreCount > 0 Then
            IgnoreCount = IgnoreCount - 1
        Else
            IgnoreCount = 0
        End If


    End Sub


    Private Sub myMenuItemUSBPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Check to see if a USB serial port is available.  Add a new menu item.
        ' When you open with a serial port and clear the window then it will
        'be automatically closed.

        Dim portItem As MenuItem

        ' Items are removed from the end so that the indices still to be visited do not shift.
        For x As Integer = menuItems.Count - 1 To 0 Step -1
            portItem = menuItems.Item(x)
            myMenuItemUSBPort.MenuItems.Remove(portItem)
        Next
        menuItems.Clear()
        ' Get a list of serial port names.
        For Each sp As String In My.Computer.Ports.SerialPortNames

            portItem = New MenuItem(sp)
            myMenuItemUSBPort.MenuItems.Add(portItem)
            menuItems.Add(portItem)
            AddHandler portItem.Click, AddressOf Comport_Click

            mnuBar.MenuItems.Add(myMenuItemUSBPort) 'highlighting >> many times displays window

        Next


    End Sub
    Private Sub Comport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the chosen port. Mono never raises DataReceived, so a thread of the program's own
        ' reads the port and hands each line to SetText.
        If SerialPort1.IsOpen Then SerialPort1.Close()
        SerialPort1.PortName = CType(sender, MenuItem).Text
        ' A read gives up now and then, so that the thread sees the port close.
        SerialPort1.ReadTimeout = 500
        SerialPort1.Open()
        ZeroButton.Visible = True
        Suspend.Visible = True
        Dim reader As New Thread(AddressOf ReadSerialPort)
        reader.IsBackground = True
        reader.Start(SerialPort1.BaseStream)
    End Sub

    ''' <summary>
    ''' Ends when the port is closed or opened anew, or the form is gone.
    ''' </summary>
    Private Sub ReadSerialPort(ByVal stream As Object)
        Try
            While SerialPort1.IsOpen AndAlso SerialPort1.BaseStream Is stream
                Try
                    SetText(SerialPort1.ReadLine())
                Catch excpt As TimeoutException
                End Try
            End While
        Catch excpt As Exception
        End Try
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' USB Port has no items until it lists the ports, so it raises Click; once it has them it
        ' raises Popup. Either way the list is made afresh.
        AddHandler myMenuItemUSBPort.Click, AddressOf myMenuItemUSBPort_Click
        AddHandler myMenuItemUSBPort.Popup, AddressOf myMenuItemUSBPort_Click
        AddHandler myMenuItemLogFile.Click, AddressOf myMenuItemLogFile_Click
        AddHandler myMenuItemCommand.Click, AddressOf myMenuItemCommand_Click
        AddHandler myMenuItemInformation.Click, AddressOf myMenuIteminformation_Click
        AddHandler myMenuItemAbout.Click, AddressOf myMenuItemabout_Click
        AddHandler myMenuItemfinish.Click, AddressOf myMenuItemfinish_Click
        myMenuItemHelp.MenuItems.Add(myMenuItemInformation)
        myMenuItemHelp.MenuItems.Add(myMenuItemAbout)
        mnuBar.MenuItems.AddRange(New MenuItem() {myMenuItemUSBPort, myMenuItemLogFile, myMenuItemCommand, myMenuItemHelp, myMenuItemfinish})
        Me.Menu = mnuBar
        ' Timer1_Tick removes one point for each it adds, so each series starts full.
        For x As Integer = 1 To Dimension
            PmodeSeries.Points.AddXY(x, 0)
            SmodeSeries.Points.AddXY(x, 0)
            ModeDifferenceSeries.Points.AddXY(x, 0)
            HeaterSeries.Points.AddXY(x, 0)
        Next
        ' P-Mode is the active button at start.
        Chart1.Series.Clear()
        Chart1.Series.Add(PmodeSeries)
        Chart1.Series(0).Color = Color.FromArgb(0, 140, 0)
        Chart1.Series.Add(SmodeSeries)
        Timer1.Start()
        MFLoaded = 1
    End Sub

    ''' <summary>
    ''' With changed parameters, asks whether to save them first; Cancel keeps the window open.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If ParametersHaveChanged <> 0 Then
            Dim answer As DialogResult = SaveChangedParameters.ShowDialog()
            If answer = Windows.Forms.DialogResult.Yes Then
                ' Sent now by the timer's own code, as the program is about to end.
                Command.CommandCode = 10303
                Command.NewCommandFlag = 1
                Timer1_Tick(Me, e)
            ElseIf answer <> Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Return
            End If
        End If
        If Capture_Enable = 1 Then captureFile.Close()
        SerialPort1.Close()
    End Sub

    Private Sub myMenuIteminformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Display information about the microcontroller firmware main routine
        information.ShowDialog()
    End Sub


    Private Sub myMenuItemabout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Display about information
        About.ShowDialog()

    End Sub

    Private Sub myMenuItemfinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'close the form/application 
        Me.Close()
    End Sub
    Private Sub myMenuItemCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Show the Command T-SLC form which allow us to view the LCB regs as well as send commands.
        CommandLoaded = 0
        Command.Show()
    End Sub
    Private Sub myMenuItemLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim capturedlg As New SaveFileDialog
        ' The menu text holds the open or closed state. Any text other than "&Close Log File"
        ' takes the open path.
        If myMenuItemLogFile.Text = "&Close Log File" Then
            Capture_Flag = 0
            Capture_Enable = 0
            Capture_Button.Text = "Enable Capture"
            Capture_Button.BackgroundImage = My.Resources.InActiveButton4
            Capture_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)
            ' Capture_Enable is cleared as well, so capture cannot be switched on again until a
            ' new file is opened.
            captureFile.Close()
            Logfile_Text.Visible = False
            Logfile_Label.Visible = False
            myMenuItemLogFile.Text = "& Open Log File"
        Else

            capturedlg.FileName = currentcapturefile
            capturedlg.Filter = "Log Files |*.txt|All Files | *.*"
            capturedlg.Title = "Select a Log File for Capture of Measurement Data"
            If capturedlg.ShowDialog = Windows.Forms.DialogResult.OK Then

                captureFileName = capturedlg.FileName.ToString()
                ' False overwrites any existing file with that name instead of appending to it.
                captureFile = My.Computer.FileSystem.OpenTextFileWriter(captureFileName, False)
                Capture_Enable = 1
                myMenuItemLogFile.Text = "&Close Log File"
                currentcapturefile = Path.GetFileName(capturedlg.FileName)


                Logfile_Text.Visible = True
                Logfile_Label.Visible = True
                Logfile_Text.Text = currentcapturefile.ToString

            End If
        End If

    End Sub
    Private Sub Capture_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Capture_Button.Click

        If Capture_Button.Text.Equals("Enable Capture") Then
            ' Capture turns on only after a log file has been opened from the menu. Otherwise the
            ' click does nothing.
            If Capture_Enable = 1 Then     'Need to open a logfile first before data can be captured.
                Capture_Button.Text = "Disable Capture"
                Capture_Button.BackgroundImage = My.Resources.GreenButton1
                Capture_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)
                ' A header with the current sample frequency is written each time capture is
                ' switched on.
                captureFile.Write(vbCrLf + "Sample Frequency = " + SampleFrequency.ToString + " Hz" + vbCrLf + vbCrLf)
                Capture_Flag = 1       '1 means on/yes.  The on/off toggle button
            End If
        Else
            Capture_Button.Text = "Enable Capture"
            Capture_Button.BackgroundImage = My.Resources.InActiveButton4
            Capture_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)
            Capture_Flag = 0
        End If

    End Sub


    ''' <summary>
    ''' IgnoreCount keeps the next chunk out of the log, the chart and the zeroing. The averages
    ''' restart on the chunk after that.
    ''' </summary>
    Private Sub ZeroButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeroButton.Click
        ErrorFlag = 0
        needsInitialZero = 1
        IgnoreCount = 1
        If Suspend.Text.Equals("Resume") Then
            ValueDisplay.Text = "0.000"
        End If
    End Sub
    Private Sub Pmode_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pmode_Button.Click

        Pmode_Button.BackgroundImage = My.Resources.ActiveButton6
        Pmode_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)

        Smode_Button.BackgroundImage = My.Resources.InActiveButton4
        Smode_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        Loop_Difference_Button.BackgroundImage = My.Resources.InActiveButton4
        Loop_Difference_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        Heater_Button.BackgroundImage = My.Resources.InActiveButton4
        Heater_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        UnitLabel.Visible = True
        UnitLabel.Text = "V"

        Chart1.Series.Clear()
        Chart1.Series.Add(PmodeSeries)
        Chart1.Series(0).Color = Color.FromArgb(200, 0, 0)
        Chart1.Series.Add(SmodeSeries)
        Chart1.Series(0).Color = Color.FromArgb(0, 140, 0)
        Compression_Label.Text = "Time Compression"
        Label_Range.Text = "P-Mode and S-Mode Range"
        Graph_Label.Text = "P-Mode (Green) and S-Mode (Orange)"
        RangeUnits.Text = UnitLabel.Text

        ' The scroll rate is read again on every mode change.
        ScrollRate = Convert.ToInt32(NumericUpDown_Scale.Value)
        If GraphControl.Text.Equals("Enable Graph") Then
            Graph_Averaging_CheckBox.Visible = False
            Compression_Label.Visible = False
            NumericUpDown_Scale.Visible = False
            Label_Range.Visible = False
            ComboBox_Range.Visible = False
            RangeUnits.Visible = False
        Else
            Graph_Averaging_CheckBox.Visible = True
            Compression_Label.Visible = True
            NumericUpDown_Scale.Visible = True
            Label_Range.Visible = True
            ComboBox_Range.Visible = True
            YAxis_Label.Image = My.Resources.Volts1
            'Only allow numeric values in the yaxis range combobox
            If Not Double.TryParse(ComboBox_Range.Text, range) Then
                ' NaN limits make the chart scale its Y axis automatically.
                Chart1.ChartAreas(0).AxisY.Minimum = [Double].NaN
                Chart1.ChartAreas(0).AxisY.Maximum = [Double].NaN
                RangeUnits.Visible = False
            Else
                ' The axis is fixed at 0..5 V whatever number was typed, and the box text is
                ' replaced by PmodeRange.
                Chart1.ChartAreas(0).AxisY.Minimum = 0
                Chart1.ChartAreas(0).AxisY.Maximum = 5
                ComboBox_Range.Text = PmodeRange
                RangeUnits.Visible = True

            End If
        End If
    End Sub
    Private Sub Smode_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Smode_Button.Click

        Pmode_Button.BackgroundImage = My.Resources.InActiveButton4
        Pmode_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        Smode_Button.BackgroundImage = My.Resources.ActiveButton6
        Smode_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)

        Loop_Difference_Button.BackgroundImage = My.Resources.InActiveButton4
        Loop_Difference_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        Heater_Button.BackgroundImage = My.Resources.InActiveButton4
        Heater_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        UnitLabel.Visible = True
        UnitLabel.Text = "V"

        Chart1.Series.Clear()
        Chart1.Series.Add(PmodeSeries)
        Chart1.Series(0).Color = Color.FromArgb(200, 0, 0)
        Chart1.Series.Add(SmodeSeries)
        Chart1.Series(0).Color = Color.FromArgb(0, 140, 0)
        Compression_Label.Text = "Time Compression"
        Label_Range.Text = "P-Mode and S-Mode Range"
        Graph_Label.Text = "P-Mode (Green) and S-Mode (Orange)"
        RangeUnits.Text = UnitLabel.Text

        ScrollRate = Convert.ToInt32(NumericUpDown_Scale.Value)
        If GraphControl.Text.Equals("Enable Graph") Then
            Graph_Averaging_CheckBox.Visible = False
            Compression_Label.Visible = False
            RangeUnits.Visible = False
            Label_Range.Visible = False
            NumericUpDown_Scale.Visible = False
            ComboBox_Range.Visible = False
        Else
            Graph_Averaging_CheckBox.Visible = True
            Compression_Label.Visible = True
            NumericUpDown_Scale.Visible = True
            Label_Range.Visible = True
            ComboBox_Range.Visible = True
            YAxis_Label.Image = My.Resources.Volts1
            'Only allow numeric values in the yaxis range combobox
            If Not Double.TryParse(ComboBox_Range.Text, range) Then
                Chart1.ChartAreas(0).AxisY.Minimum = [Double].NaN
                Chart1.ChartAreas(0).AxisY.Maximum = [Double].NaN
                RangeUnits.Visible = False
            Else
                Chart1.ChartAreas(0).AxisY.Minimum = 0
                Chart1.ChartAreas(0).AxisY.Maximum = 5
                RangeUnits.Visible = True
                ComboBox_Range.Text = SmodeRange
            End If
        End If

    End Sub
    Private Sub Loop_Difference_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Loop_Difference_Button.Click

        Pmode_Button.BackgroundImage = My.Resources.InActiveButton4
        Pmode_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        Smode_Button.BackgroundImage = My.Resources.InActiveButton4
        Smode_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        Loop_Difference_Button.BackgroundImage = My.Resources.ActiveButton6
        Loop_Difference_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)

        Heater_Button.BackgroundImage = My.Resources.InActiveButton4
        Heater_Button.ForeColor = Color.FromKnownColor(KnownColor.Black)

        UnitLabel.Visible = True
        UnitLabel.Text = "V"

        Chart1.Series.Clear()
        Chart1.Series.Add(ModeDifferenceSeries)
        Chart1.Series(0).Color = Color.FromArgb(0, 0, 200)
        Compression_Label.Text = "Time Compression"
        Label_Range.Text = "P-P Loop Difference Range"
        Graph_Label.Text = "Loop Difference (Blue)"
        RangeUnits.Text = UnitLabel.Text

        ScrollRate = Convert.ToInt32(NumericUpDown_Scale.Value)
        If GraphControl.Text.Equals("Enable Graph") Then
            Graph_Averaging_CheckBox.Visible = False
            Compression_Label.Visible = False
            NumericUpDown_Scale.Visible = False
            ComboBox_Range.Visible = False
            Label_Range.Visible = False
        Else
            Graph_Averaging_CheckBox.Visible = True
            Compression_Label.Visible = True
            NumericUpDown_Scale.Visible = True
            Label_Range.Visible = True
            ComboBox_Range.Visible = True
            YAxis_Label.Image = My.Resources.Volts1
            'Only allow numeric values in the yaxis range combobox
            If Not Double.TryParse(ComboBox_Range.Text, range) Then
                Chart1.ChartAreas(0).AxisY.Minimum = [Double].NaN
                Chart1.ChartAreas(0).AxisY.Maximum = [Double].NaN
                RangeUnits.Visible = False
            Else
                ' The loop difference can be negative, so this axis spans -5..5 V.
                Chart1.ChartAreas(0).AxisY.Minimum = -5
                Chart1.ChartAreas(0).AxisY.Maximum = 5
                ComboBox_Range.Text = ModeDifferenceRange
                RangeUnits.Visible = True
            End If
        End If
    End Sub


End Class
