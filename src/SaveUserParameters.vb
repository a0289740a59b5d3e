''' <summary>
''' Confirms saving user parameters: confirming sets command code 10303 with its new-command flag
''' and clears the main form's changed flag, while cancelling only closes.
''' </summary>
Public Class SaveUserParameters


    Private Sub Confirm_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Confirm_Button.Click


        DialogResult = Windows.Forms.DialogResult.OK


        Command.CommandCode = 10303
        Command.NewCommandFlag = 1
        ' The changed flag is reset once the save command has been set above.
        MainForm.ParametersHaveChanged = 0
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()


    End Sub

End Class
