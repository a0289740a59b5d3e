Imports System.IO.Ports

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

' 5 Hz Timer
Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    ' Runs each tick. It sends any pending command, refreshes readouts only when their values
    ' change, loads device parameters when flagged, and drains the graph queues.
    Dim iLocked As TimeSpan ' Used to hold the elapsed locked time
    Dim iSpan As TimeSpan ' Used to hold the elapsed total time
    ' The values of one graph point for each series
    Dim tempypmode, tempysmode, tempymodediff, tempyheater As Double
    ' At startup, before a command has been written to the device, check to see if the firmware version has been received
    If FirmwareVersionSet = 0 Then
        If FirmwareVersion <> 0 Then
            ' If the firmware version has been received, display on the about form
            About.Firmware_Version.Text = CStr(CDec(FirmwareVersion / 100))
            FirmwareVersionSet = 1 ' Prevent repetition of this command
        End If
    End If
    ' The flag is cleared every tick so that it reflects only this tick's comparison with the
    ' value saved at the end of the routine.
    ModeDifferenceChangeSignFlag = 0 ' Reset the flag
    ' Check to see if the mode difference value has changed signs
    If (ModeDifference > 0 And PreviousModeDifference <= 0) Or (ModeDifference <= 0 And PreviousModeDifference > 0) Then
        ModeDifferenceChangeSignFlag = 1 ' Set the flag
    End If
    ' The image is also redrawn on a sign change, so the animation direction follows the sign of
    ' the mode difference.
    If PreviousDisplayState <> DisplayState Or ModeDifferenceChangeSignFlag = 1 Then
        ' If the state has changed, update the display with the appropriate image
        If State = 0 Then
            Emoticon.BackgroundImage = My.Resources.Smiley_Startup1s
        ElseIf State = 1 Then
            If ModeDifference > 0 Then ' If the mode difference is positive
                ' Display the correct image, +/- changes the animation direction
                Emoticon.BackgroundImage = My.Resources.Smiley_Warmup1ls
            Else
                Emoticon.BackgroundImage = My.Resources.Smiley_Warmup1rs
            End If
        ElseIf State = 2 Then
            If ModeDifference > 0 Then ' If the mode difference is positive
                ' Display the correct image, +/- changes the animation direction
                Emoticon.BackgroundImage = My.Resources.Smiley_Heating1ls
            Else
                Emoticon.BackgroundImage = My.Resources.Smiley_Heating1rs
            End If
        ElseIf State = 3 Then
            If ModeDifference > 0 Then ' If the mode difference is positive
                ' Display the correct image, +/- changes the animation direction
                Emoticon.BackgroundImage = My.Resources.Smiley_Locking1ls
            Else
                Emoticon.BackgroundImage = My.Resources.Smiley_Locking1rs
            End If
        ElseIf State = 4 Then
            If ModeDifference > 0 Then ' If the mode difference is positive
                ' Display the correct image, +/- changes the animation direction
                Emoticon.BackgroundImage = My.Resources.Smiley_Cooling1ls
            Else
                Emoticon.BackgroundImage = My.Resources.Smiley_Cooling1rs
            End If
        ElseIf State = 5 Then
            Emoticon.BackgroundImage = My.Resources.Smiley_Locked1s
        ElseIf State = 6 Then
            If ModeDifference > 0 Then ' If the mode difference is positive
                ' Display the correct image, +/- changes the animation direction
                Emoticon.BackgroundImage = My.Resources.Smiley_Hangout1ls
            Else
                Emoticon.BackgroundImage = My.Resources.Smiley_Hangout1rs
            End If
        ElseIf State = 7 Then
            Emoticon.BackgroundImage = My.Resources.Smiley_Error1s
        End If
    End If
    ' Command Form TextBox Updates
    If Command.NewCommandFlag > 0 Then
        If SerialPort1.IsOpen Then ' Checks to see if the serial port is open
            ' WriteLine appends SerialPort.NewLine after the frame. For example, command 5 with
            ' parameters 100, 0, 0 sends "5:100:0:0:*".
            SerialPort1.WriteLine(Command.CommandCode.ToString("0") & ":" & Command.Param1.ToString("0") & ":" & Command.Param2.ToString("0") & ":" & Command.Param3.ToString("0") & ":*")
            Command.Message_Textbox1.Text = Command.CommandCode.ToString("0") & ":" & Command.Param1.ToString("0") & ":" & Command.Param2.ToString("0") & ":" & Command.Param3.ToString("0") & ":*"
        End If
        ' The flag is cleared even when the port is closed, so a command queued while disconnected
        ' is dropped, not retried.
        Command.NewCommandFlag = 0 ' Prevent the command from repeating
    End If
    ' A non-zero IgnoreCount skips all readout updates. Command sending above and graphing below
    ' still run.
    If IgnoreCount = 0 Then
        If SuspendFlag = 1 Then ' Do nothing if suspended
        ElseIf EDEnabled = 1 And ErrorFlag > 0 Then ' Lock out GUI updating due to ED error
            ' While the ED error lockout holds, every readout stays frozen at its last value.
            UnitLabel.Visible = False
        Else
            ' Main Form GUI Updates
            If PreviousDisplayState <> State Then ' Checks for state change
                ' If the state has changed, then update the display accordingly
                Error_LED.ForeColor = Color.FromArgb(75, 75, 75)
                ' Time_Locked is hidden only on entering a state other than 5. It is shown again
                ' when a lock time arrives.
                If State <> 5 Then ' If state = 5, then handled outside of the loop
                    Locked_LED.ForeColor = Color.FromArgb(75, 75, 75)
                    Time_Locked.Visible = False
                End If
                If State = 0 Then State_Value.Text = "0 - Startup"
                If State = 1 Then State_Value.Text = "1 - Warmup"
                If State = 2 Then State_Value.Text = "2 - Heating"
                If State = 3 Then State_Value.Text = "3 - Locking"
                If State = 4 Then State_Value.Text = "4 - Cooling"
                If State = 5 Then
                    State_Value.Text = "5 - Locked" ' Indicates the lock.
                    Locked_LED.ForeColor = Color.FromArgb(0, 175, 255)
                End If
                If State = 6 Then State_Value.Text = "6 - Hangout"
                If State = 7 Then
                    State_Value.Text = "7 - Error" ' Indicates the error.
                    Error_LED.ForeColor = Color.FromArgb(255, 0, 0)
                End If
            End If
            PreviousDisplayState = State ' Prevent repetition of this command
            If Pmode_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then
                ValueToDisplay = PmodeAverage
                If ValueToDisplay <> PreviousValueToDisplay Then ' Compares current value with previous value. 
                    ValueDisplay.Text = PmodeAverage.ToString("0.000") ' Intensity is displayed to 3 decimal places
                End If
            ElseIf Smode_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then
                ValueToDisplay = SmodeAverage
                If ValueToDisplay <> PreviousValueToDisplay Then  ' Compares current value with previous value. 
                    ValueDisplay.Text = SmodeAverage.ToString("0.000") ' Intensity is displayed to 3 decimal places
                End If
            ElseIf Loop_Difference_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then
                ValueToDisplay = ModeDifferenceAverage
                If ValueToDisplay <> PreviousValueToDisplay Then  ' Compares current value with previous value. 
                    ValueDisplay.Text = ModeDifferenceAverage.ToString("0.000") ' Intensity is displayed to 3 decimal places
                End If
            ElseIf Heater_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then
                ValueToDisplay = HeaterAverage
                If ValueToDisplay <> PreviousValueToDisplay Then  ' Compares current value with previous value. 
                    ValueDisplay.Text = HeaterAverage.ToString("00.0") ' Heater drive is displayed to 1 decimal place
                End If
            End If
            PreviousValueToDisplay = ValueToDisplay
            ' Updates the total time if it has changed
            If TotalTime <> PreviousTotalTime Then
                iSecond = TotalTime ' Convert to time span
                iSpan = TimeSpan.FromSeconds(iSecond) ' Set span to iSecond
                ' TimeSpan.Hours wraps at 24. For example, 90000 s is 1 day 1 hour and shows as
                ' 01:00:00.
                Total_Time_Value.Text = iSpan.Hours.ToString.PadLeft(2, "0"c) & ":" & iSpan.Minutes.ToString.PadLeft(2, "0"c) & ":" & iSpan.Seconds.ToString.PadLeft(2, "0"c) ' Displays the elapsed time since the GUI was opened in hh:mm:ss format
                PreviousTotalTime = TotalTime ' Prevent repetition of this command
            End If
            If SerialPort1.IsOpen Then
                ' Pmode
                If Pmode <> PreviousPmodeToDisplay Then
                    Pmode_Value.Text = Pmode.ToString("##0.000") ' Intensity is displayed to 3 decimal places
                    'Sets the color for the LED based on value. Log10 used to compress the scale. 100 and 200 are multipliers used to stretch the intensity vs. LED color. *100 to *200 are typical for the LED color
                    Pmode_LED.ForeColor = Drawing.Color.FromArgb(0, CInt(System.Math.Log10(Pmode * 20 + 1) * 105), 0)
                    PreviousPmodeToDisplay = Pmode ' Prevent repetition of this command
                End If
                ' Smode
                If Smode <> PreviousSmodeToDisplay Then
                    Smode_Value.Text = Smode.ToString("##0.000") ' Intensity is displayed to 3 decimal places
                    'Sets the color for the LED based on value. Log10 used to compress the scale. 100 and 200 are multipliers used to stretch the intensity vs. LED color. *100 to *200 are typical for the LED color
                    Smode_LED.ForeColor = Drawing.Color.FromArgb(CInt(System.Math.Log10(Smode * 20 + 1) * 127), CInt(System.Math.Log10(Smode * 20 + 1) * 50), 0)
                    PreviousSmodeToDisplay = Smode ' Prevent repetition of this command
                End If
                ' Mode Difference
                If ModeDifferenceValue <> PreviousModeDifferenceToDisplay Then
                    Loop_Difference_Value.Text = ModeDifferenceValue.ToString("#0.000") ' Display's the mode difference value
                    ' The value is scaled by 1000 and clamped so it is always a valid colour
                    ' component. For example, 0.1 gives green 100, and -0.2 gives red 200 with
                    ' green 78. Zero falls to the negative branch and gives black.
                    ModeDifferenceColor = CInt(ModeDifferenceValue * 1000)
                    If ModeDifferenceColor > 220 Then ModeDifferenceColor = 220
                    If ModeDifferenceColor < -255 Then ModeDifferenceColor = -255
                    If ModeDifferenceColor > 0 Then
                        Loop_Difference_LED.ForeColor = Drawing.Color.FromArgb(0, ModeDifferenceColor, 0)
                    Else
                        Loop_Difference_LED.ForeColor = Drawing.Color.FromArgb(-ModeDifferenceColor, CInt((-ModeDifferenceColor * 100) / 255), 0)
                    End If
                    PreviousModeDifferenceToDisplay = ModeDifferenceValue ' Prevent repetition of this command
                End If
                ' Heater
                If Heater <> PreviousHeaterToDisplay Then
                    Heater_Drive_Value.Text = Heater.ToString("00.0") ' Display the heater value to 1 decimal place
                    ' Heater = 9 gives 127 and Heater = 99 gives 254. Heater must stay between 0
                    ' and about 100.8 to keep the component within 0..255.
                    heaterLEDLevel = CInt(System.Math.Log10(Heater + 1) * 127)
                    Heater_LED.ForeColor = Drawing.Color.FromArgb(heaterLEDLevel, heaterLEDLevel, 0)
                End If
                PreviousHeaterToDisplay = Heater ' Prevent repetition of this command
            Else
            End If
            ' Updates the locked status LED color
            If Lockflag = 1 Then
                ' Display the elapsed lock time
                iLocked = TimeSpan.FromSeconds(LockTime) ' Convert to time span
                ' As with the total time, lock times of a day or more wrap past 24 hours.
                Time_Locked.Text = iLocked.Hours.ToString.PadLeft(2, "0"c) & ":" & iLocked.Minutes.ToString.PadLeft(2, "0"c) & ":" & iLocked.Seconds.ToString.PadLeft(2, "0"c) ' Displays the elapsed time since the laser locked in hh:mm:ss format
                Time_Locked.Visible = True
                Locked_LED.ForeColor = Color.FromArgb(0, 175, 255)
                ' The lock time is redrawn only when Lockflag is set again.
                Lockflag = 0 ' Prevent repetition of this command
            End If
            ' Command Form TextBox Updates
            If Command.Value0mon <> Command.PreviousValue0mon Then
                Command.TextBox_Value0.Text = Command.Value0mon.ToString("#0")
                Command.PreviousValue0mon = Command.Value0mon
            End If
            If Command.Value1Mon <> Command.PreviousValue1Mon Then
                Command.TextBox_Value1.Text = Command.Value1Mon.ToString("#0")
                Command.PreviousValue1Mon = Command.Value1Mon
            End If
            If Command.Value2Mon <> Command.PreviousValue2Mon Then
                Command.TextBox_Value2.Text = Command.Value2Mon.ToString("#0")
                Command.PreviousValue2Mon = Command.Value2Mon
            End If
            If Command.Value3Mon <> Command.PreviousValue3Mon Then
                Command.Textbox_Value3.Text = Command.Value3Mon.ToString("#0")
                Command.PreviousValue3Mon = Command.Value3Mon
            End If
            If Command.CommandMon <> Command.PreviousCommandMon Then
                Command.TextBox_Command.Text = Command.CommandMon.ToString("#0")
                Command.PreviousCommandMon = Command.CommandMon
            End If
            If Command.Param1Mon <> Command.PreviousParam1Mon Then
                Command.TextBox_Param1.Text = Command.Param1Mon.ToString("#0")
                Command.PreviousParam1Mon = Command.Param1Mon
            End If
            If Command.Param2Mon <> Command.PreviousParam2Mon Then
                Command.TextBox_Param2.Text = Command.Param2Mon.ToString("#0")
                Command.PreviousParam2Mon = Command.Param2Mon
            End If
            If Command.Param3Mon <> Command.PreviousParam3Mon Then
                Command.TextBox_Param3.Text = Command.Param3Mon.ToString("#0")
                Command.PreviousParam3Mon = Command.Param3Mon
            End If
            ' Debug Tab GUI Updates
            If DiagnosticReadouts = True Then
                If Diagnostic1Value <> PreviousDiagnostic1Value Then
                    Diag1_Value.Text = Diagnostic1Value.ToString("###0")
                    PreviousDiagnostic1Value = Diagnostic1Value
                End If
                If Diagnostic2Value <> PreviousDiagnostic2Value Then
                    Diag2_Value.Text = Diagnostic2Value.ToString("###0")
                    PreviousDiagnostic2Value = Diagnostic2Value
                End If
                If Diagnostic3Value <> PreviousDiagnostic3Value Then
                    Diag3_Value.Text = Diagnostic3Value.ToString("###0")
                    PreviousDiagnostic3Value = Diagnostic3Value
                End If
                If Diagnostic4Value <> PreviousDiagnostic4Value Then
                    Diag4_Value.Text = Diagnostic4Value.ToString("###0")
                    PreviousDiagnostic4Value = Diagnostic4Value
                End If
            End If
            If Command.LoadLCBFlag = 1 Then ' Load LCB Parameters to the GUI
                ' PModeMin
                PModeMin = LCB(1)
                ' Raw counts are scaled to 0..5 over 0..1023. A count of 512 shows 2.50 and 1023
                ' shows 5.00.
                Command.PModeMin_TextBox.Text = ((LCB(1) * 5) / 1023).ToString("0.00")
                ' SModeMin
                SModeMin = LCB(2)
                Command.SModeMin_TextBox.Text = ((LCB(2) * 5) / 1023).ToString("0.00")
                ' PModeMax
                PModeMax = LCB(3)
                Command.PModeMax_TextBox.Text = ((LCB(3) * 5) / 1023).ToString("0.00")
                ' SModeMax
                SModeMax = LCB(4)
                Command.SModeMax_TextBox.Text = ((LCB(4) * 5) / 1023).ToString("0.00")
                ' ModePeriod
                ModePeriod = LCB(5)
                ' ControlRegister
                Control_Register = LCB(6)
                Control_RegisterHold = LCB(6)
                ' Bit 0 selects the lock side: set is Blue, clear is Red.
                If (Control_Register And 1) = 1 Then
                    Command.ComboBox_Lock_Side.Text = "Blue"
                    Lock_Side_Value.Text = "Blue (Shorter)"
                Else
                    Command.ComboBox_Lock_Side.Text = "Red"
                    Lock_Side_Value.Text = "Red (Longer)"
                End If
                ' Bits 1-2 select the lock type: 2 is P-mode intensity, 4 is S-mode intensity, and
                ' 0 or 6 is frequency.
                If (Control_Register And 6) = &H2 Then
                    Command.ComboBox_Lock_Type.Text = "Intensity P-Mode"
                    Lock_Type_Value.Text = "Intensity P-Mode"
                ElseIf (Control_Register And 6) = &H4 Then
                    Command.ComboBox_Lock_Type.Text = "Intensity S-Mode"
                    Lock_Type_Value.Text = "Intensity S-Mode"
                Else
                    Command.ComboBox_Lock_Type.Text = "Frequency"
                    Lock_Type_Value.Text = "Frequency"
                End If
                LockingTolerance = LCB(7)
                ReLockCount = LCB(8)
                'ControlThresholds
                ProportionalGain = LCB(9)
                ' LCB gains must lie within each NumericUpDown's Minimum..Maximum, or setting
                ' Value throws.
                Command.PG_NumericUpDown.Value = LCB(9)
                IntegralGain = LCB(10)
                Command.IG_NumericUpDown.Value = LCB(10)
                DifferentialGain = LCB(11)
                Command.DG_NumericUpDown.Value = LCB(11)
                Duration0 = LCB(12)
                Duration1 = LCB(13)
                Duration2 = LCB(14)
                Duration3 = LCB(15)
                Duration4 = LCB(16)
                Duration5 = LCB(17)
                Duration6 = LCB(18)
                Duration7 = LCB(19)
                ' Loading parameters always resets the command state selection to Startup and
                ' shows that state's timeout field.
                CommandState = 0
                CommandStateHold = 0
                Command.ComboBox_State.Text = "Startup"
                Command.Param1_NumericUpDown.Value = (Duration0 / 10)
                Command.Param1_Label.Text = "Timeout"
                Command.Param1_Label.Visible = True
                Command.Param1_NumericUpDown.Minimum = 1
                Command.Param1_NumericUpDown.Maximum = 600
                ' The NumericUpDown throws ArgumentOutOfRangeException if the value is outside
                ' 1..600. Duration0 must therefore be 10..6000; for example, 300 shows 30.
                Command.Param1_NumericUpDown.Value = (Duration0 / 10)
                Command.Param1_NumericUpDown.Visible = True
                Command.Param1S_Label.Visible = True
                Command.Param2_Label.Text = ""
                Command.Param2_Label.Visible = False
                Command.Param2_NumericUpDown.Minimum = 0
                Command.Param2_NumericUpDown.Maximum = 10
                Command.Param2_NumericUpDown.Value = 0
                Command.Param2_NumericUpDown.Visible = False
                Command.Param2S_Label.Visible = False
                'HeaterVoltage
                HeaterValue0 = LCB(20)
                HeaterValue1 = LCB(21)
                HeaterValue2 = LCB(22)
                HeaterValue3 = LCB(23)
                HeaterValue4 = LCB(24)
                HeaterValue5 = LCB(25)
                HeaterValue6 = LCB(26)
                HeaterValue7 = LCB(28)
                Offset = LCB(29)
                Command.Offset_TextBox.Text = ((Offset * 5) / 1023).ToString("0.00")
                Intensity = LCB(30)
                Command.Intensity_TextBox.Text = ((Intensity * 5) / 1023).ToString("0.00")
                ' Only when both lock-type bits are clear is the mode offset shown. Any other
                ' combination shows the reference level.
                If (Control_Register And 6) = 0 Then
                    Offset_Intensity_Label.Text = "Mode Offset:"
                    Offset_Intensity_Value.Text = Command.Offset_TextBox.Text
                Else
                    Offset_Intensity_Label.Text = "Reference Level:"
                    Offset_Intensity_Value.Text = Command.Intensity_TextBox.Text
                End If
                Command.LoadLCBFlag = 0 ' Prevent repetition of this command
            End If
            ' The switch to Zeeman mode happens once. ZeemanFlag is never cleared here, so the
            ' counter labels stay visible even if the count later drops.
            If REFCount > 10 And Not ZeemanFlag Then ' Updates the form to Zeeman mode if a counter is detected
                REF_Label.Visible = True ' Displays the counter label
                REF_Value.Visible = True ' Displays the counter value
                REF_MHz.Visible = True ' Displays the counter units
                ZeemanFlag = True ' Updates the form to Zeeman mode
                Me.Text = "Micro Stabilized Two-Frequency Zeeman Laser Controller GUI" ' Changes the title of the main form
            End If
            If REFCount <> PreviousREFCount Then
                ' The counter value is shown in MHz. For example, REFCount 192 with
                ' SampleFrequency 10000 gives (200 * 10000) / 1000000 = 2.000.
                REF_Value.Text = (((REFCount + 8) * SampleFrequency) / 1000000).ToString("0.000")
                PreviousREFCount = REFCount
            End If
        End If
    End If
    ' Updates the graph every scroll rate number of events.
    If GraphControl.Text.Equals("Disable Graph") Then
        ' The loop is driven by the P-mode X queue only, so all eight queues must be filled
        ' together. Any queue with fewer items makes Dequeue throw InvalidOperationException.
        ' While the graph is disabled the queues are not drained, and the backlog is plotted in
        ' one pass once it is enabled.
        While (graphQueuexPmode.Count > 0)
            graphQueuexPmode.Dequeue()
            tempypmode = CDbl(graphQueueyPmode.Dequeue())
            graphQueuexSmode.Dequeue()
            tempysmode = CDbl(graphQueueySmode.Dequeue())
            graphQueuexModeDifference.Dequeue()
            tempymodediff = CDbl(graphQueueyModeDifference.Dequeue())
            graphQueuexHeater.Dequeue()
            tempyheater = CDbl(graphQueueyHeater.Dequeue())
            graphCount += 1
            ScrollRate = Convert.ToInt32(NumericUpDown_Scale.Value)
            ' ScrollRate must be at least 1, because integer Mod by zero throws
            ' DivideByZeroException. With a rate of 5, one point in five is plotted.
            If (0 = graphCount Mod ScrollRate) Then ' Only add a point to the graph when the step reaches the scroll rate
                plotCount += 1
                PmodeSeries.Points.AddXY(CDbl(plotCount), tempypmode)
                ' Removing the oldest point after each add keeps every series at a fixed length.
                ' Each series must already hold at least one point, or RemoveAt throws.
                PmodeSeries.Points.RemoveAt(0)
                SmodeSeries.Points.AddXY(CDbl(plotCount), tempysmode)
                SmodeSeries.Points.RemoveAt(0)
                ModeDifferenceSeries.Points.AddXY(CDbl(plotCount), tempymodediff)
                ModeDifferenceSeries.Points.RemoveAt(0)
                HeaterSeries.Points.AddXY(CDbl(plotCount), tempyheater)
                HeaterSeries.Points.RemoveAt(0)
            End If
        End While
        ' This lets the auto-scaled axes recompute from the points just added and removed.
        Chart1.ResetAutoValues()
    End If
    ' This must stay the last step so that the next tick's sign test compares against this tick's
    ' value.
    PreviousModeDifference = ModeDifference 'This records the previous mode difference value for comparison at the top of this routine

End Sub

''' <summary>
''' Empty or non-numeric text returns the Y axis to auto scale and hides the units. A number sets
''' the axis limits for the channel currently selected.
''' </summary>
Private Sub ComboBox_Range_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Range.TextChanged
    'This routine will change the range of the chart when the range is manually typed in or the unit range button is pressed.
    If Double.TryParse(ComboBox_Range.Text, range) = False Then
        'Instead of guessing the scale, the application will return to auto scale
        Chart1.ChartAreas(0).AxisY.Minimum = Double.NaN 'NaN is Not a Number. Passing this value to the axis resets it to auto scale.
        Chart1.ChartAreas(0).AxisY.Maximum = Double.NaN
        RangeUnits.Visible = False
    Else
        ' The label decimals follow the range: 5 gives "n1" and 0.5 gives "n2". A range below 0.01
        ' keeps the previous format.
        If range >= 10 Then
            Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "n0"
        ElseIf range >= 1 Then
            Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "n1"
        ElseIf range >= 0.1 Then
            Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "n2"
        ElseIf range >= 0.01 Then
            Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "n3"
        End If
        ' Maximum is set before the channel check, so it applies even when no channel button is
        ' active. In that case Minimum is left unchanged.
        Chart1.ChartAreas(0).AxisY.Maximum = range
        If Pmode_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then ' If Pmode is currently displayed
            Chart1.ChartAreas(0).AxisY.Minimum = 0 ' The P-mode intensity is always non-negative
            Chart1.ChartAreas(0).AxisY.Maximum = range
            PmodeRange = range
        ElseIf Smode_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then ' If Smode is currently displayed
            Chart1.ChartAreas(0).AxisY.Minimum = 0 ' The S-mode intensity is always non-negative
            Chart1.ChartAreas(0).AxisY.Maximum = range
            SmodeRange = range
        ElseIf Loop_Difference_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then ' If the mode difference is currently displayed
            ' The mode difference range is symmetric. A range of 0.5 gives an axis of -0.5..0.5.
            Chart1.ChartAreas(0).AxisY.Minimum = -1 * range ' The mode difference, which should hover about zero indicates the stability of the laser
            Chart1.ChartAreas(0).AxisY.Maximum = range
            ModeDifferenceRange = range
        ElseIf Heater_Button.ForeColor = Drawing.SystemColors.ActiveCaptionText Then ' If the heater drive voltage is currently displayed
            Chart1.ChartAreas(0).AxisY.Minimum = 0 ' The heater drive voltage is non-negative
            Chart1.ChartAreas(0).AxisY.Maximum = range
            HeaterRange = range
        End If
        RangeUnits.Text = UnitLabel.Text
        RangeUnits.Visible = True
    End If
    Chart1.ResetAutoValues()
    Chart1.ChartAreas(0).RecalculateAxesScale()
End Sub

Private Sub ComboBox_Range_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Range.Click
    RangeUnits.Visible = True 'Display the text box
End Sub


End Class
