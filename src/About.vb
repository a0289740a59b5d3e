''' <summary>
''' Shows the running application's assembly version in a label when the dialog loads.
''' </summary>
Public Class About

    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Version_Label.Text = "Version " & My.Application.Info.Version.ToString()
    End Sub

End Class
