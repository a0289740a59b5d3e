<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Me.Title_Label = New System.Windows.Forms.Label()
        Me.Version_Label = New System.Windows.Forms.Label()
        Me.Firmware_Label = New System.Windows.Forms.Label()
        Me.Firmware_Version = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Title_Label
        '
        Me.Title_Label.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Title_Label.Location = New System.Drawing.Point(12, 15)
        Me.Title_Label.Name = "Title_Label"
        Me.Title_Label.Size = New System.Drawing.Size(360, 25)
        Me.Title_Label.Text = "Micro Stabilized Laser Controller GUI"
        Me.Title_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Version_Label
        '
        Me.Version_Label.Location = New System.Drawing.Point(12, 50)
        Me.Version_Label.Name = "Version_Label"
        Me.Version_Label.Size = New System.Drawing.Size(360, 20)
        Me.Version_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Firmware_Label
        '
        Me.Firmware_Label.Location = New System.Drawing.Point(12, 80)
        Me.Firmware_Label.Name = "Firmware_Label"
        Me.Firmware_Label.Size = New System.Drawing.Size(200, 20)
        Me.Firmware_Label.Text = "Firmware Version:"
        Me.Firmware_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Firmware_Version
        '
        Me.Firmware_Version.Location = New System.Drawing.Point(215, 80)
        Me.Firmware_Version.Name = "Firmware_Version"
        Me.Firmware_Version.Size = New System.Drawing.Size(100, 20)
        Me.Firmware_Version.Text = "Unknown"
        Me.Firmware_Version.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(155, 115)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        '
        'About
        '
        Me.AcceptButton = Me.OK_Button
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(384, 150)
        Me.Controls.Add(Me.Title_Label)
        Me.Controls.Add(Me.Version_Label)
        Me.Controls.Add(Me.Firmware_Label)
        Me.Controls.Add(Me.Firmware_Version)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Title_Label As System.Windows.Forms.Label
    Friend WithEvents Version_Label As System.Windows.Forms.Label
    Friend WithEvents Firmware_Label As System.Windows.Forms.Label
    Friend WithEvents Firmware_Version As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
