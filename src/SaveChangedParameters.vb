''' <summary>
''' Asks what to do with changed parameters and reports the answer only through DialogResult: Save
''' gives Yes, Exit gives No, and Cancel gives Cancel.
''' </summary>
Public Class SaveChangedParameters


    Private Sub Exit_GUI_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exit_GUI_Button.Click

        ' No keeps exiting without saving distinct from Cancel.
        DialogResult = Windows.Forms.DialogResult.No

        Me.Close()


    End Sub

    Private Sub Save_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Button.Click

        DialogResult = Windows.Forms.DialogResult.Yes

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        DialogResult = Windows.Forms.DialogResult.Cancel


    End Sub

End Class
