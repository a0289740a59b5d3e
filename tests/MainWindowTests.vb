Imports System.Windows.Forms
Imports Xunit

Public Class MainWindowTests

    <Fact>
    Public Sub StartShowsMenuBarTimerAndFullSeries()
        Dim form = FreshMainForm()
        Run(Sub()
                ' The menu bar items must appear in this order, because the next line reaches the
                ' Help submenu by index 3.
                Assert.Equal({"&USB Port", "&Open Log File", "&Command", "&Help", "&Finish"}, form.Menu.MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
                Assert.Equal({"&Information", "&About"}, form.Menu.MenuItems(3).MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
                Assert.True(form.Timer1.Enabled)
                ' All four series start with 1024 points, but only the P-mode and S-mode series
                ' are attached to the chart at start.
                Assert.All({form.PmodeSeries, form.SmodeSeries, form.ModeDifferenceSeries, form.HeaterSeries}, Sub(s) Assert.Equal(1024, s.Points.Count))
                Assert.Equal({form.PmodeSeries, form.SmodeSeries}, form.Chart1.Series)
                Assert.Equal(1, form.MFLoaded)
            End Sub)
    End Sub

    <Fact>
    Public Sub SampleWithoutPortReachesStateBigValueAndAbout()
        Dim form = FreshMainForm()
        ' Two lines are fed straight to the text handler with no port open. The first has 11 in
        ' its fifth field and 5 in its sixth, giving state "5 - Locked". The second has 10 in its
        ' fifth field and 207 in its sixth, which the About window shows as firmware version 2.07.
        Run(Sub() CallPrivate(form, "SetText", "512 0 0 1 11 5" & vbLf & "512 0 0 2 10 207"))
        WaitFor(Function() form.State_Value.Text = "5 - Locked" AndAlso form.ValueDisplay.Text = "2.502", "the readouts")
        WaitFor(Function() Forms().About.Firmware_Version.Text = "2.07", "the firmware version")
    End Sub

    <Fact>
    Public Sub ConnectingDeliversSamplesStateLockTimeAndZeemanReadouts()
        Dim form = FreshMainForm()
        Using pty As New Pty()
            pty.Connect(form)
            Assert.True(Run(Function() form.ZeroButton.Visible AndAlso form.Suspend.Visible))
            pty.Sample(512, 256, 255, 11, 3)
            ' Worked readouts: 512 × 5 / 1023 ≈ 2.502, 256 × 5 / 1023 ≈ 1.251, and a heater value
            ' of 255 shows as 100.0.
            WaitFor(Function() form.Pmode_Value.Text = "2.502" AndAlso form.Smode_Value.Text = "1.251" AndAlso form.Heater_Drive_Value.Text = "100.0" AndAlso form.State_Value.Text = "3 - Locking", "the readouts")
            pty.Sample(512, 512, 127, 11, 5)
            pty.Sample(512, 512, 127, 15, 1234)
            ' The lock time becomes visible only once the state reaches Locked. For the sample
            ' with 15 and 1234, the time shows as 00:02:03.
            WaitFor(Function() form.State_Value.Text = "5 - Locked" AndAlso form.Time_Locked.Visible AndAlso form.Time_Locked.Text = "00:02:03", "Locked at")
            ' The REF readout stays hidden until the Zeeman samples that follow.
            Assert.False(Run(Function() form.REF_Value.Visible))
            pty.Sample(512, 512, 127, 8, 1000000)
            pty.Sample(512, 512, 127, 20, 192)
            WaitFor(Function() form.Text = "Micro Stabilized Two-Frequency Zeeman Laser Controller GUI" AndAlso form.REF_Value.Visible AndAlso form.REF_Value.Text = "2.000", "the Zeeman readouts")
        End Using
    End Sub

    <Fact>
    Public Sub ClickOnStateLabelSendsOne()
        Dim form = FreshMainForm()
        Using pty As New Pty()
            pty.Connect(form)
            Run(Sub() CallPrivate(form, "State_Label_Click", form.State_Label, EventArgs.Empty))
            ' A click on the state label sends the single line "1" to the controller.
            Assert.Equal("1", pty.Controller.ReadLine())
        End Using
    End Sub

    <Fact>
    Public Sub ChannelButtonsAveragingResetAndSuspendGiveBigValue()
        Dim form = FreshMainForm()
        Using pty As New Pty()
            pty.Connect(form)
            pty.Sample(512, 256, 255, 0, 0)
            WaitFor(Function() form.ValueDisplay.Text = "2.502", "P-Mode")
            Run(Sub() form.Smode_Button.PerformClick())
            WaitFor(Function() form.ValueDisplay.Text = "1.251", "S-Mode")
            Run(Sub() form.Loop_Difference_Button.PerformClick())
            ' Loop Difference shows P minus S, 2.502 − 1.251 = 1.251.
            WaitFor(Function() form.ValueDisplay.Text = "1.251", "Loop Difference")
            Run(Sub()
                    form.Heater_Button.PerformClick()
                    form.TrackBar1.Value = 333
                    CallPrivate(form, "TrackBar1_Scroll", form.TrackBar1, EventArgs.Empty)
                    ' Trackbar position 333 sets the averaging factor shown as 0.900.
                    Assert.Equal("0.900", form.AverageLabel.Text)
                End Sub)
            WaitFor(Function() form.ValueDisplay.Text = "100.0", "Heater Drive")
            ' Averaged: 0.9 of the old value and 0.1 of the new reading.
            pty.Sample(512, 256, 0, 0, 0)
            ' Averaged: 0.9 × 100 + 0.1 × 0 = 90.0.
            WaitFor(Function() form.ValueDisplay.Text = "90.0", "the averaged heater drive")
            ' Reset Display skips one chunk, then restarts the average from zero.
            Run(Sub() form.ZeroButton.PerformClick())
            pty.Sample(512, 256, 255, 0, 0)
            pty.Sample(512, 256, 255, 0, 0)
            ' After the reset the first sample is skipped, and the second gives 0.9 × 0 + 0.1 ×
            ' 100 = 10.0.
            WaitFor(Function() form.ValueDisplay.Text = "10.0", "the restarted average")
            Run(Sub() form.Suspend.PerformClick())
            pty.Sample(512, 256, 255, 0, 0)
            ' This sample must be received before the readout is checked, so the unchanged 10.0
            ' shows that suspend ignored it rather than that it had not yet arrived.
            WaitFor(Function() form.previousserialnumber = 5, "the sample while suspended")
            Assert.Equal("10.0", Run(Function() form.ValueDisplay.Text))
            Run(Sub() form.Suspend.PerformClick())
            pty.Sample(512, 256, 255, 0, 0)
            ' After resuming, 0.9 × 10 + 0.1 × 100 = 19.0.
            WaitFor(Function() form.ValueDisplay.Text = "19.0", "the resumed average")
            Assert.Equal(0.0, Run(Function() form.HeaterCurrentValueCorrection))
        End Using
    End Sub

    <Fact>
    Public Sub GraphTakesQueuedSamplesOnTickUntilDisabled()
        Dim form = FreshMainForm()
        Using pty As New Pty()
            pty.Connect(form)
            For i As Integer = 1 To 5
                pty.Sample(512, 256, 0, 0, 0)
            Next
            WaitFor(Function() Math.Abs(form.PmodeSeries.Points.Last().Y - 2.502) < 0.001 AndAlso Math.Abs(form.SmodeSeries.Points.Last().Y - 1.251) < 0.001, "the plotted samples")
            ' The point count stays at 1024 after new samples are plotted, so the series scrolls
            ' rather than grows.
            Assert.Equal(1024, Run(Function() form.PmodeSeries.Points.Count))
            Run(Sub() form.GraphControl.PerformClick())
            For i As Integer = 1 To 10
                pty.Sample(100, 256, 0, 0, 0)
            Next
            ' Serial 15 is the fifth plus the ten samples sent while graphing was off.
            WaitFor(Function() form.previousserialnumber = 15, "the last sample")
            Run(Sub() form.GraphControl.PerformClick())
            ' The tick handler is called directly, so the check does not depend on the timer's
            ' interval.
            Run(Sub() CallPrivate(form, "Timer1_Tick", form, EventArgs.Empty))
            ' The last point is still the P-mode value of 512, so none of the samples sent while
            ' graphing was off was plotted.
            Assert.Equal(2.502, Run(Function() form.PmodeSeries.Points.Last().Y), 3)
        End Using
    End Sub

    <Fact>
    Public Sub RangeBoxSetsAxisAndAutoReturnsToAutoscale()
        Dim form = FreshMainForm()
        Dim axis = Run(Function() form.Chart1.ChartAreas(0).AxisY)
        Run(Sub() form.Loop_Difference_Button.PerformClick())
        Run(Sub() form.ComboBox_Range.Text = "0.5")
        ' A range of 0.5 in Loop Difference mode makes the Y axis symmetric about zero.
        Assert.Equal({-0.5, 0.5}, {axis.Minimum, axis.Maximum})
        Assert.True(Run(Function() form.RangeUnits.Visible))
        Run(Sub() form.ComboBox_Range.Text = "Auto")
        ' NaN limits put the chart axis back to automatic scaling.
        Assert.True(Double.IsNaN(axis.Minimum) AndAlso Double.IsNaN(axis.Maximum))
        Assert.False(Run(Function() form.RangeUnits.Visible))
    End Sub

    <Fact>
    Public Sub LineWithoutSixFieldsIsDropped()
        Dim form = FreshMainForm()
        Using pty As New Pty()
            pty.Connect(form)
            pty.Sample(512, 256, 0, 11, 2)
            WaitFor(Function() form.State_Value.Text = "2 - Heating", "the first state")
            ' Neither line has six usable fields: the first has five, and the second has a double
            ' space. Neither may change the state.
            pty.Controller.Write("512 256 0 2 11" & vbLf & "512  256 0 3 11 4" & vbLf)
            pty.Sample(512, 256, 0, 0, 0)
            WaitFor(Function() form.previousserialnumber = 1, "the last sample")
            Assert.Equal(2, Run(Function() form.State))
        End Using
    End Sub

    <Fact>
    Public Sub RepeatedOrSkippedSerialNumberIsNeitherAveragedNorGraphed()
        Dim form = FreshMainForm()
        ' The timer is stopped so the graph queue is not drained by a tick and its count shows
        ' exactly what was queued.
        Run(Sub() form.Timer1.Stop())
        Using pty As New Pty()
            pty.Connect(form)
            pty.Sample(512, 256, 0, 0, 0)
            WaitFor(Function() form.graphQueueyPmode.Count = 1, "the first sample")
            ' Serial 1 repeats the previous sample and serial 3 skips 2, so both samples are
            ' rejected.
            pty.Controller.Write("100 256 0 1 0 0" & vbLf & "100 256 0 3 0 0" & vbLf)
            WaitFor(Function() form.previousserialnumber = 3, "the repeated and the skipped sample")
            ' The average is still the single first sample, 512 × 5 / 1023, untouched by the two
            ' samples with a P-mode value of 100.
            Assert.Equal(512 * 5 / 1023.0, Run(Function() form.PmodeAverage), 6)
            Assert.Equal(1, Run(Function() form.graphQueueyPmode.Count))
        End Using
    End Sub

    <Fact>
    Public Sub WithGraphDisabledNoChannelButtonShowsTimeCompressionOrRange()
        Dim form = FreshMainForm()
        Run(Sub()
                form.GraphControl.PerformClick()
                ' With graphing off, none of the four channel buttons may reveal the
                ' time-compression or range controls.
                For Each button In {form.Pmode_Button, form.Smode_Button, form.Loop_Difference_Button, form.Heater_Button}
                    button.PerformClick()
                    Assert.False(form.NumericUpDown_Scale.Visible, button.Text)
                    Assert.False(form.Label_Range.Visible, button.Text)
                Next
            End Sub)
    End Sub

End Class
