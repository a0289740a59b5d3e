''' <summary>
''' On a form, one handler draws a fixed string upside down on a label, and the other parses a text
''' box's entry on click and clamps it to 0 to 4 V.
''' </summary>
Public Class PlayGround

    Private Sub Label2_Paint(ByVal sender As Object, _
                             ByVal e As System.Windows.Forms.PaintEventArgs) _
                             Handles Label2.Paint
        Me.Label2.Text = ""
        ' The origin moves to the bottom-right corner before the 180-degree turn, so the rotated
        ' client rectangle lands back inside the label.
        e.Graphics.TranslateTransform(Label2.ClientSize.Width, Label2.ClientSize.Height)
        e.Graphics.RotateTransform(180)
        e.Graphics.DrawString("upside down string", Label2.Font,
                                Brushes.Black,
                                Label2.ClientRectangle)
    End Sub


    Private Sub PModeMinTextbox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PModeMinTextbox.Click
        ' TryParse writes 0 here on failure, so text such as abc gives 0, while 5.2 is clamped to
        ' 4.
        Dim pModeMinimum As Double = 0.00
        ' If the user has entered a number in the input box,
        If Double.TryParse(PModeMinTextbox.Text, pModeMinimum) Then
            ' then it is clamped to 0 to 4 V.
            If pModeMinimum < 0.00 Then
                pModeMinimum = 0.00
            ElseIf pModeMinimum > 4.00 Then
                pModeMinimum = 4.00
            End If
        End If
    End Sub

End Class
