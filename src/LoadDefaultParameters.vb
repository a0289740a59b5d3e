''' <summary>
''' Confirm returns OK after setting Command's code to 10101 and its NewCommandFlag to 1; Cancel
''' returns Cancel and changes neither.
''' </summary>
Public Class LoadDefaultParameters

    Private Sub Confirm_Button_Click(sender As Object, e As EventArgs) Handles Confirm_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Command.CommandCode = 10101
        Command.NewCommandFlag = 1
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
