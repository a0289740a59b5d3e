''' <summary>
''' Confirmation dialog: OK sets the dialog result, stores a command code in Command and sets its
''' new-command flag; Cancel only sets the result and closes.
''' </summary>
Public Class LoadUserParameters

    Private Sub Confirm_Button_Click(sender As Object, e As EventArgs) Handles Confirm_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' High byte &H27 and low byte &HDA combine into &H27DA, which is 10202.
        Command.CommandCode = &H27 * 256 + &HDA
        Command.NewCommandFlag = 1
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
