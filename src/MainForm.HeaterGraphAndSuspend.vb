' Handles three controls on the main form: the heater trace button, the graph show/hide toggle and
' the suspend/resume toggle. The two toggles keep their state in their own button text, and the
' heater handler reads the graph toggle's text to decide which graph controls to show. Suspend
' stores the four current readings. Resume adds the change since then to the matching correction
' fields and clears SuspendFlag and ErrorFlag.
Imports System.Windows.Forms.DataVisualization.Charting
Imports uSLC1GUI.My.Resources

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub Heater_Button_Click(sender As Object, e As EventArgs) Handles Heater_Button.Click

        ' Resets the other three trace buttons to the inactive look, so only the heater button
        ' appears selected.
        Pmode_Button.BackgroundImage = InActiveButton4
        Pmode_Button.ForeColor = Color.Black
        Smode_Button.BackgroundImage = InActiveButton4
        Smode_Button.ForeColor = Color.Black
        Loop_Difference_Button.BackgroundImage = InActiveButton4
        Loop_Difference_Button.ForeColor = Color.Black
        Heater_Button.BackgroundImage = ActiveButton6
        Heater_Button.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)
        UnitLabel.Visible = True
        UnitLabel.Text = "%"
        Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "n0"
        ' Clears the series before adding HeaterSeries, so the chart draws only the heater trace.
        Chart1.Series.Clear()
        Chart1.Series.Add(HeaterSeries)
        Chart1.Series(0).Color = Color.FromArgb(175, 64, 0)
        Compression_Label.Text = "Time Compression"
        Label_Range.Text = "Heater Drive Range"
        Graph_Label.Text = "Heater Drive (Brown)"
        RangeUnits.Text = UnitLabel.Text
        ' Reads the compression value again, so ScrollRate matches the spinner whenever the trace
        ' changes.
        ScrollRate = Convert.ToInt32(NumericUpDown_Scale.Value)
        ' The text "Enable Graph" means the graph is hidden, so the graph controls stay hidden
        ' too.
        If GraphControl.Text.Equals("Enable Graph") Then
            Graph_Averaging_CheckBox.Visible = False
            Compression_Label.Visible = False
            NumericUpDown_Scale.Visible = False
            Label_Range.Visible = False
            ComboBox_Range.Visible = False
            RangeUnits.Visible = False
            YAxis_Label.Visible = False
        Else
            Graph_Averaging_CheckBox.Visible = True
            Compression_Label.Visible = True
            NumericUpDown_Scale.Visible = True
            ComboBox_Range.Visible = True

            YAxis_Label.Image = My.Resources.Percent1
            ' TryParse writes into the shared range field. If the text is not a number, NaN lets
            ' the chart scale the Y axis itself.
            If Double.TryParse(ComboBox_Range.Text, range) = False Then
                Chart1.ChartAreas(0).AxisY.Minimum = Double.NaN
                Chart1.ChartAreas(0).AxisY.Maximum = Double.NaN
                RangeUnits.Visible = False
            Else
                ' For a numeric range, the percentage axis is fixed at 0 to 100, and the combo box
                ' is reset to HeaterRange.
                Chart1.ChartAreas(0).AxisY.Minimum = 0
                Chart1.ChartAreas(0).AxisY.Maximum = 100
                ComboBox_Range.Text = CDec(HeaterRange)
                RangeUnits.Visible = True
            End If
        End If

    End Sub

    Private Sub GraphControl_Click(sender As Object, e As EventArgs) Handles GraphControl.Click

        ' The toggle's own text holds its state; each click shows or hides the chart and sets the
        ' form height to match.
        If GraphControl.Text.Equals("Disable Graph") Then
            GraphControl.Text = "Enable Graph"
            Chart1.Hide()
            Me.Height = 298
            Graph_Label.Visible = False
            Graph_Averaging_CheckBox.Visible = False
            Compression_Label.Visible = False
            NumericUpDown_Scale.Visible = False
            ComboBox_Range.Visible = False
            Label_Range.Visible = False

        Else
            GraphControl.Text = "Disable Graph"
            Chart1.Show()
            Me.Height = 630
            Graph_Label.Visible = True
            Graph_Averaging_CheckBox.Visible = True
            Compression_Label.Visible = True
            NumericUpDown_Scale.Visible = True
            ComboBox_Range.Visible = True
            Label_Range.Visible = True

        End If

    End Sub

    Private Sub Suspend_Click(sender As Object, e As EventArgs) Handles Suspend.Click

        If Suspend.Text.Equals("Suspend") Then
            Suspend.Text = "Resume"
            Suspend.BackgroundImage = YellowButton1
            Suspend.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)
            ' Stores each current reading at the moment of suspension, so Resume can measure how
            ' far each one moved.
            SuspendPmodeCurrentValue = currentPmodeValue
            SuspendSmodeCurrentValue = currentSmodeValue
            SuspendModeDifferenceCurrentValue = currentModeDifferenceValue
            SuspendHeaterCurrentValue = currentHeaterValue
            SuspendFlag = 1
        Else

            Suspend.Text = "Suspend"
            Suspend.BackgroundImage = InActiveButton4
            Suspend.ForeColor = Color.Black
            ' Adds the change made while suspended to the running correction. For example, with
            ' correction 0, suspended at 10 and resumed at 15, the correction becomes 5; a later
            ' pause adds its own change on top.
            PmodeCurrentValueCorrection = PmodeCurrentValueCorrection + currentPmodeValue - SuspendPmodeCurrentValue
            SmodeCurrentValueCorrection = SmodeCurrentValueCorrection + currentSmodeValue - SuspendSmodeCurrentValue
            ModeDifferenceCurrentValueCorrection = ModeDifferenceCurrentValueCorrection + currentModeDifferenceValue - SuspendModeDifferenceCurrentValue
            HeaterCurrentValueCorrection = HeaterCurrentValueCorrection + currentHeaterValue - SuspendHeaterCurrentValue

            SuspendFlag = 0

            ' Resume also clears ErrorFlag along with the suspend state.
            ErrorFlag = 0


        End If


    End Sub


End Class
