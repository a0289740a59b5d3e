<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Information
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.States_Label = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'States_Label
        '
        Me.States_Label.Location = New System.Drawing.Point(12, 12)
        Me.States_Label.Name = "States_Label"
        Me.States_Label.Size = New System.Drawing.Size(560, 190)
        Me.States_Label.Text = "The controller firmware's main routine steps the laser through eight states:" & vbCrLf & vbCrLf & _
            "0 - Startup: the controller starts and waits, up to its timeout, for the laser to light." & vbCrLf & _
            "1 - Warmup: the tube warms until the modes sweep with the set mode period." & vbCrLf & _
            "2 - Heating: the heater drives at its set level to bring the modes to the lock point." & vbCrLf & _
            "3 - Locking: the loop closes; the lock is valid once the loop difference stays within the locking tolerance." & vbCrLf & _
            "4 - Cooling: the heater drops to its set level so the tube cools back to the lock point." & vbCrLf & _
            "5 - Locked: the laser is stabilized on the chosen lock side; after a lost lock it relocks." & vbCrLf & _
            "6 - Hangout: the heater holds its set level while the controller waits before trying again." & vbCrLf & _
            "7 - Error: a fault stopped the routine; the controller retries after the retry delay."
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(250, 210)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        '
        'Information
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(584, 245)
        Me.Controls.Add(Me.States_Label)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Information"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Information"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents States_Label As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
