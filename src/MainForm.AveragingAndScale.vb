' Turns control changes on the main form into form-level settings. Moving the track bar recomputes
' averagingValue on a logarithmic curve, shows it as a fraction and colours both averaging labels
' by band. Changing the scale box recomputes axisSamples from SampleFrequency. Clicking the state
' label sends a one-line command over SerialPort1, but only while the port is open.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Math
Imports System.IO.Ports
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Delegate Sub SetTextCallback(ByVal text As String)

    '
    'Approximate sample frequency. For PC displayed data
    '

#Region "Controls"
#End Region


    Private Sub TrackBar1_Scroll(sender As Object, e As System.EventArgs) Handles TrackBar1.Scroll
        '
        'changes and color and value of the averging time based on the track bar value
        '
        averagingValue = 1000 * (1 - (1 / ((10) ^ (CDbl(TrackBar1.Value) / 333))))
        ' The label shows the value divided back by 1000 to three places, so 900 is shown as
        ' 0.900.
        AverageLabel.Text = (averagingValue / 1000).ToString("F3")

        ' The bands are tested in rising order, and the final Else catches 900 and above as well
        ' as anything below 0.
        If TrackBar1.Value >= 000 And TrackBar1.Value < 100 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.ActiveCaptionText)
        ElseIf TrackBar1.Value >= 100 And TrackBar1.Value < 300 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.Brown)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.Brown)
        ElseIf TrackBar1.Value >= 300 And TrackBar1.Value < 500 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.DarkRed)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.DarkRed)
        ElseIf TrackBar1.Value >= 500 And TrackBar1.Value < 600 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.DarkOrange)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.DarkOrange)
        ElseIf TrackBar1.Value >= 600 And TrackBar1.Value < 700 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.DarkGoldenrod)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.DarkGoldenrod)
        ElseIf TrackBar1.Value >= 700 And TrackBar1.Value < 800 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.DarkGreen)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.DarkGreen)
        ElseIf TrackBar1.Value >= 800 And TrackBar1.Value < 900 Then
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.DarkBlue)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.DarkBlue)
        Else
            Averaging_Label.ForeColor = Color.FromKnownColor(KnownColor.DarkViolet)
            AverageLabel.ForeColor = Color.FromKnownColor(KnownColor.DarkViolet)
        End If

    End Sub

    Private Sub State_Label_Click(sender As Object, e As System.EventArgs) Handles State_Label.Click
        Dim Val As Integer = 0
        If SerialPort1.IsOpen = True Then
            ' The custom format "1" has no digit placeholders, so the text 1 is written whatever
            ' Val holds, followed by the port's NewLine.
            SerialPort1.WriteLine(Val.ToString("1"))
        End If
    End Sub


    Private Sub NumericUpDown_Scale_valuechanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Scale.ValueChanged

        axisSamples = 122.5 / SampleFrequency * NumericUpDown_Scale.Value

        ' Values of 100 or more are shown as whole numbers, and smaller ones keep one decimal. For
        ' example, scale 8 at SampleFrequency 7 gives 140, while scale 2 at SampleFrequency 5
        ' gives 49.0.
        If axisSamples >= 100 Then
            Axis_Label_Samples.Text = axisSamples.ToString("###00")
        Else
            Axis_Label_Samples.Text = axisSamples.ToString("####.0")
        End If
    End Sub


    Private Sub Smode_LED_TextChanged(sender As System.Object, e As System.EventArgs) Handles Smode_LED.TextChanged
    End Sub

    Private Sub Label6_Click(sender As Object, e As System.EventArgs)

    End Sub

    Private Sub Label4_Click(sender As System.Object, e As System.EventArgs)

    End Sub

End Class
