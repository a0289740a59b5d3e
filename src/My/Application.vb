Namespace My

    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            ' Shows the default MainForm instance as the program's first window.
            Me.MainForm = Global.uSLC1GUI.MainForm
        End Sub

    End Class

End Namespace
