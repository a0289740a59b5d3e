<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SaveChangedParameters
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaveChangedParameters))
        Me.Exit_GUI_Button = New System.Windows.Forms.Button()
        Me.Without_Saving_Label = New System.Windows.Forms.Label()
        Me.Parameters_ChangedLabel = New System.Windows.Forms.Label()
        Me.Save_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Exit_GUI_Button
        '
        Me.Exit_GUI_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Exit_GUI_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Exit_GUI_Button.Location = New System.Drawing.Point(168, 120)
        Me.Exit_GUI_Button.Name = "Exit_GUI_Button"
        Me.Exit_GUI_Button.Size = New System.Drawing.Size(129, 23)
        Me.Exit_GUI_Button.TabIndex = 1
        Me.Exit_GUI_Button.Text = "Exit GUI without Saving"
        '
        'Without_Saving_Label
        '
        Me.Without_Saving_Label.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Without_Saving_Label.ForeColor = System.Drawing.Color.Black
        Me.Without_Saving_Label.Location = New System.Drawing.Point(29, 48)
        Me.Without_Saving_Label.Name = "Without_Saving_Label"
        Me.Without_Saving_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Without_Saving_Label.Size = New System.Drawing.Size(376, 58)
        Me.Without_Saving_Label.TabIndex = 83
        Me.Without_Saving_Label.Text = "Without saving, any Changes  to Locking Parameters may be Lost!"
        Me.Without_Saving_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Parameters_ChangedLabel
        '
        Me.Parameters_ChangedLabel.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Parameters_ChangedLabel.ForeColor = System.Drawing.Color.Red
        Me.Parameters_ChangedLabel.Location = New System.Drawing.Point(28, 22)
        Me.Parameters_ChangedLabel.Name = "Parameters_ChangedLabel"
        Me.Parameters_ChangedLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Parameters_ChangedLabel.Size = New System.Drawing.Size(377, 25)
        Me.Parameters_ChangedLabel.TabIndex = 85
        Me.Parameters_ChangedLabel.Text = "Locking Parameters have Changed"
        Me.Parameters_ChangedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Save_Button
        '
        Me.Save_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Save_Button.Location = New System.Drawing.Point(44, 120)
        Me.Save_Button.Name = "Save_Button"
        Me.Save_Button.Size = New System.Drawing.Size(107, 23)
        Me.Save_Button.TabIndex = 0
        Me.Save_Button.Text = "Save and Exit"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(316, 120)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(76, 23)
        Me.Cancel_Button.TabIndex = 86
        Me.Cancel_Button.Text = "Cancel"
        '
        'SaveChangedParameters
        '
        Me.AcceptButton = Me.Save_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 155)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.Save_Button)
        Me.Controls.Add(Me.Parameters_ChangedLabel)
        Me.Controls.Add(Me.Exit_GUI_Button)
        Me.Controls.Add(Me.Without_Saving_Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SaveChangedParameters"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Exit_GUI_Button As System.Windows.Forms.Button
    Friend WithEvents Without_Saving_Label As System.Windows.Forms.Label
    Friend WithEvents Parameters_ChangedLabel As System.Windows.Forms.Label
    Friend WithEvents Save_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
