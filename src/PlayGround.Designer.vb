<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlayGround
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
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Error_LED = New System.Windows.Forms.Button()
        Me.Locked_LED = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Mode_Error_LED = New System.Windows.Forms.Button()
        Me.Heater_LED = New System.Windows.Forms.Button()
        Me.Smode_LED = New System.Windows.Forms.Button()
        Me.Pmode_LED = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PModeMinTextbox = New System.Windows.Forms.TextBox()
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.PMX_NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.PMN_NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SMX_NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SMN_NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Intensity_NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Offset_NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.PMX_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PMN_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMX_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMN_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Intensity_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Offset_NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox2.BackColor = System.Drawing.SystemColors.ControlText
        Me.TextBox2.Font = New System.Drawing.Font("Stencil", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox2.Location = New System.Drawing.Point(136, 83)
        Me.TextBox2.MaximumSize = New System.Drawing.Size(100, 100)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(55, 39)
        Me.TextBox2.TabIndex = 167
        Me.TextBox2.Text = "PM"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox1.BackColor = System.Drawing.SystemColors.ControlText
        Me.TextBox1.Font = New System.Drawing.Font("Stencil", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(186, 83)
        Me.TextBox1.MaximumSize = New System.Drawing.Size(100, 100)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(60, 39)
        Me.TextBox1.TabIndex = 166
        Me.TextBox1.Text = "SM"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox3
        '
        Me.TextBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox3.BackColor = System.Drawing.SystemColors.ControlText
        Me.TextBox3.Font = New System.Drawing.Font("Stencil", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.ForeColor = System.Drawing.Color.LightGray
        Me.TextBox3.Location = New System.Drawing.Point(244, 83)
        Me.TextBox3.MaximumSize = New System.Drawing.Size(100, 100)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(57, 39)
        Me.TextBox3.TabIndex = 168
        Me.TextBox3.Text = "ME"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox4
        '
        Me.TextBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox4.BackColor = System.Drawing.SystemColors.ControlText
        Me.TextBox4.Font = New System.Drawing.Font("Stencil", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.ForeColor = System.Drawing.Color.Yellow
        Me.TextBox4.Location = New System.Drawing.Point(297, 83)
        Me.TextBox4.MaximumSize = New System.Drawing.Size(100, 100)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(59, 39)
        Me.TextBox4.TabIndex = 169
        Me.TextBox4.Text = "HD"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox5.BackColor = System.Drawing.SystemColors.ControlText
        Me.TextBox5.Font = New System.Drawing.Font("Stencil", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.ForeColor = System.Drawing.Color.DodgerBlue
        Me.TextBox5.Location = New System.Drawing.Point(362, 83)
        Me.TextBox5.MaximumSize = New System.Drawing.Size(100, 100)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.Size = New System.Drawing.Size(58, 39)
        Me.TextBox5.TabIndex = 170
        Me.TextBox5.Text = "LK"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox6.BackColor = System.Drawing.SystemColors.ControlText
        Me.TextBox6.Font = New System.Drawing.Font("Stencil", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.ForeColor = System.Drawing.Color.Red
        Me.TextBox6.Location = New System.Drawing.Point(418, 83)
        Me.TextBox6.MaximumSize = New System.Drawing.Size(100, 100)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(57, 39)
        Me.TextBox6.TabIndex = 171
        Me.TextBox6.Text = "LE"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Error_LED
        '
        Me.Error_LED.AccessibleDescription = ""
        Me.Error_LED.AccessibleName = ""
        Me.Error_LED.AutoEllipsis = True
        Me.Error_LED.BackColor = System.Drawing.Color.Black
        Me.Error_LED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Error_LED.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Error_LED.FlatAppearance.BorderSize = 3
        Me.Error_LED.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Error_LED.Font = New System.Drawing.Font("Stencil", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Error_LED.ForeColor = System.Drawing.Color.Red
        Me.Error_LED.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Error_LED.Location = New System.Drawing.Point(263, 171)
        Me.Error_LED.Name = "Error_LED"
        Me.Error_LED.Size = New System.Drawing.Size(35, 35)
        Me.Error_LED.TabIndex = 178
        Me.Error_LED.Text = "O"
        Me.Error_LED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Error_LED.UseVisualStyleBackColor = False
        '
        'Locked_LED
        '
        Me.Locked_LED.AccessibleDescription = ""
        Me.Locked_LED.AccessibleName = ""
        Me.Locked_LED.AutoEllipsis = True
        Me.Locked_LED.BackColor = System.Drawing.Color.Black
        Me.Locked_LED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Locked_LED.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Locked_LED.FlatAppearance.BorderSize = 3
        Me.Locked_LED.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Locked_LED.Font = New System.Drawing.Font("Stencil", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Locked_LED.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Locked_LED.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Locked_LED.Location = New System.Drawing.Point(229, 171)
        Me.Locked_LED.Name = "Locked_LED"
        Me.Locked_LED.Size = New System.Drawing.Size(35, 35)
        Me.Locked_LED.TabIndex = 177
        Me.Locked_LED.Text = "O"
        Me.Locked_LED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Locked_LED.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(77, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 18)
        Me.Label1.TabIndex = 176
        Me.Label1.Text = " PM   SM   ME   HD      LK    LE"
        '
        'Mode_Error_LED
        '
        Me.Mode_Error_LED.AccessibleDescription = ""
        Me.Mode_Error_LED.AccessibleName = ""
        Me.Mode_Error_LED.AutoEllipsis = True
        Me.Mode_Error_LED.BackColor = System.Drawing.Color.Black
        Me.Mode_Error_LED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Mode_Error_LED.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Mode_Error_LED.FlatAppearance.BorderSize = 3
        Me.Mode_Error_LED.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Mode_Error_LED.Font = New System.Drawing.Font("Stencil", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Mode_Error_LED.ForeColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Mode_Error_LED.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Mode_Error_LED.Location = New System.Drawing.Point(148, 171)
        Me.Mode_Error_LED.Name = "Mode_Error_LED"
        Me.Mode_Error_LED.Size = New System.Drawing.Size(35, 35)
        Me.Mode_Error_LED.TabIndex = 175
        Me.Mode_Error_LED.Text = "O"
        Me.Mode_Error_LED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Mode_Error_LED.UseVisualStyleBackColor = False
        '
        'Heater_LED
        '
        Me.Heater_LED.AccessibleDescription = ""
        Me.Heater_LED.AccessibleName = ""
        Me.Heater_LED.AutoEllipsis = True
        Me.Heater_LED.BackColor = System.Drawing.Color.Black
        Me.Heater_LED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Heater_LED.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Heater_LED.FlatAppearance.BorderSize = 3
        Me.Heater_LED.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Heater_LED.Font = New System.Drawing.Font("Stencil", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Heater_LED.ForeColor = System.Drawing.Color.Yellow
        Me.Heater_LED.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Heater_LED.Location = New System.Drawing.Point(183, 171)
        Me.Heater_LED.Name = "Heater_LED"
        Me.Heater_LED.Size = New System.Drawing.Size(35, 35)
        Me.Heater_LED.TabIndex = 174
        Me.Heater_LED.Text = "O"
        Me.Heater_LED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Heater_LED.UseVisualStyleBackColor = False
        '
        'Smode_LED
        '
        Me.Smode_LED.AccessibleDescription = ""
        Me.Smode_LED.AccessibleName = ""
        Me.Smode_LED.AutoEllipsis = True
        Me.Smode_LED.BackColor = System.Drawing.Color.Black
        Me.Smode_LED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Smode_LED.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Smode_LED.FlatAppearance.BorderSize = 3
        Me.Smode_LED.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Smode_LED.Font = New System.Drawing.Font("Stencil", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Smode_LED.ForeColor = System.Drawing.Color.Red
        Me.Smode_LED.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Smode_LED.Location = New System.Drawing.Point(113, 171)
        Me.Smode_LED.Name = "Smode_LED"
        Me.Smode_LED.Size = New System.Drawing.Size(35, 35)
        Me.Smode_LED.TabIndex = 173
        Me.Smode_LED.Text = "O"
        Me.Smode_LED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Smode_LED.UseVisualStyleBackColor = False
        '
        'Pmode_LED
        '
        Me.Pmode_LED.AccessibleDescription = ""
        Me.Pmode_LED.AccessibleName = ""
        Me.Pmode_LED.AutoEllipsis = True
        Me.Pmode_LED.BackColor = System.Drawing.Color.Black
        Me.Pmode_LED.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Pmode_LED.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Pmode_LED.FlatAppearance.BorderSize = 3
        Me.Pmode_LED.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Pmode_LED.Font = New System.Drawing.Font("Stencil", 18.0!, System.Drawing.FontStyle.Bold)
        Me.Pmode_LED.ForeColor = System.Drawing.Color.Lime
        Me.Pmode_LED.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Pmode_LED.Location = New System.Drawing.Point(78, 171)
        Me.Pmode_LED.Name = "Pmode_LED"
        Me.Pmode_LED.Size = New System.Drawing.Size(35, 35)
        Me.Pmode_LED.TabIndex = 172
        Me.Pmode_LED.Text = "O"
        Me.Pmode_LED.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Pmode_LED.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = ""
        Me.Button1.AccessibleName = ""
        Me.Button1.AutoEllipsis = True
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.GhostWhite
        Me.Button1.FlatAppearance.BorderSize = 3
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 18.0!)
        Me.Button1.ForeColor = System.Drawing.Color.Red
        Me.Button1.Image = My.Resources.Resources.Simely_Happy1
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(168, 12)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(42, 42)
        Me.Button1.TabIndex = 179
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(75, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(218, 18)
        Me.Label2.TabIndex = 180
        Me.Label2.Text = " PM   SM   ME   HD      LK    LE"
        '
        'PModeMinTextbox
        '
        Me.PModeMinTextbox.Location = New System.Drawing.Point(383, 171)
        Me.PModeMinTextbox.Name = "PModeMinTextbox"
        Me.PModeMinTextbox.Size = New System.Drawing.Size(44, 20)
        Me.PModeMinTextbox.TabIndex = 215
        Me.PModeMinTextbox.Text = "0.000"
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Location = New System.Drawing.Point(348, 219)
        Me.MaskedTextBox1.Mask = "9.999"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBox1.TabIndex = 216
        '
        'PMX_NumericUpDown
        '
        Me.PMX_NumericUpDown.DecimalPlaces = 2
        Me.PMX_NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.PMX_NumericUpDown.Location = New System.Drawing.Point(12, 29)
        Me.PMX_NumericUpDown.Maximum = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.PMX_NumericUpDown.Minimum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.PMX_NumericUpDown.Name = "PMX_NumericUpDown"
        Me.PMX_NumericUpDown.Size = New System.Drawing.Size(44, 20)
        Me.PMX_NumericUpDown.TabIndex = 218
        Me.PMX_NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PMX_NumericUpDown.Value = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.PMX_NumericUpDown.Visible = False
        '
        'PMN_NumericUpDown
        '
        Me.PMN_NumericUpDown.DecimalPlaces = 2
        Me.PMN_NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.PMN_NumericUpDown.Location = New System.Drawing.Point(13, 3)
        Me.PMN_NumericUpDown.Maximum = New Decimal(New Integer() {4000, 0, 0, 196608})
        Me.PMN_NumericUpDown.Name = "PMN_NumericUpDown"
        Me.PMN_NumericUpDown.Size = New System.Drawing.Size(44, 20)
        Me.PMN_NumericUpDown.TabIndex = 217
        Me.PMN_NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PMN_NumericUpDown.Visible = False
        '
        'SMX_NumericUpDown
        '
        Me.SMX_NumericUpDown.DecimalPlaces = 2
        Me.SMX_NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.SMX_NumericUpDown.Location = New System.Drawing.Point(62, 29)
        Me.SMX_NumericUpDown.Maximum = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.SMX_NumericUpDown.Minimum = New Decimal(New Integer() {1000, 0, 0, 196608})
        Me.SMX_NumericUpDown.Name = "SMX_NumericUpDown"
        Me.SMX_NumericUpDown.Size = New System.Drawing.Size(44, 20)
        Me.SMX_NumericUpDown.TabIndex = 220
        Me.SMX_NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SMX_NumericUpDown.Value = New Decimal(New Integer() {5000, 0, 0, 196608})
        Me.SMX_NumericUpDown.Visible = False
        '
        'SMN_NumericUpDown
        '
        Me.SMN_NumericUpDown.DecimalPlaces = 2
        Me.SMN_NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.SMN_NumericUpDown.Location = New System.Drawing.Point(62, 3)
        Me.SMN_NumericUpDown.Maximum = New Decimal(New Integer() {4000, 0, 0, 196608})
        Me.SMN_NumericUpDown.Name = "SMN_NumericUpDown"
        Me.SMN_NumericUpDown.Size = New System.Drawing.Size(44, 20)
        Me.SMN_NumericUpDown.TabIndex = 219
        Me.SMN_NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SMN_NumericUpDown.Visible = False
        '
        'Intensity_NumericUpDown
        '
        Me.Intensity_NumericUpDown.DecimalPlaces = 2
        Me.Intensity_NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.Intensity_NumericUpDown.Location = New System.Drawing.Point(299, 34)
        Me.Intensity_NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Intensity_NumericUpDown.Name = "Intensity_NumericUpDown"
        Me.Intensity_NumericUpDown.Size = New System.Drawing.Size(48, 20)
        Me.Intensity_NumericUpDown.TabIndex = 222
        Me.Intensity_NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Intensity_NumericUpDown.Value = New Decimal(New Integer() {25, 0, 0, 65536})
        '
        'Offset_NumericUpDown
        '
        Me.Offset_NumericUpDown.DecimalPlaces = 2
        Me.Offset_NumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.Offset_NumericUpDown.Location = New System.Drawing.Point(300, 4)
        Me.Offset_NumericUpDown.Maximum = New Decimal(New Integer() {250, 0, 0, 131072})
        Me.Offset_NumericUpDown.Minimum = New Decimal(New Integer() {250, 0, 0, -2147352576})
        Me.Offset_NumericUpDown.Name = "Offset_NumericUpDown"
        Me.Offset_NumericUpDown.Size = New System.Drawing.Size(48, 20)
        Me.Offset_NumericUpDown.TabIndex = 221
        Me.Offset_NumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(367, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.TabIndex = 240
        Me.Label3.Text = "Error"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Black
        Me.Label4.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(300, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 20)
        Me.Label4.TabIndex = 239
        Me.Label4.Text = "Locked"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Black
        Me.Label5.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(233, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.Label5.TabIndex = 238
        Me.Label5.Text = "Heater Drv"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Black
        Me.Label6.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(173, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 20)
        Me.Label6.TabIndex = 237
        Me.Label6.Text = "Loop Diff"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Black
        Me.Label7.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(113, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 20)
        Me.Label7.TabIndex = 236
        Me.Label7.Text = "S-Mode"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Black
        Me.Label8.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(53, 148)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 20)
        Me.Label8.TabIndex = 235
        Me.Label8.Text = "P-Mode"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PlayGround
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(503, 261)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Intensity_NumericUpDown)
        Me.Controls.Add(Me.Offset_NumericUpDown)
        Me.Controls.Add(Me.SMX_NumericUpDown)
        Me.Controls.Add(Me.SMN_NumericUpDown)
        Me.Controls.Add(Me.PMX_NumericUpDown)
        Me.Controls.Add(Me.PMN_NumericUpDown)
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Controls.Add(Me.PModeMinTextbox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Error_LED)
        Me.Controls.Add(Me.Locked_LED)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Mode_Error_LED)
        Me.Controls.Add(Me.Heater_LED)
        Me.Controls.Add(Me.Smode_LED)
        Me.Controls.Add(Me.Pmode_LED)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "PlayGround"
        Me.Text = "Form1"
        CType(Me.PMX_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PMN_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMX_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMN_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Intensity_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Offset_NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Error_LED As System.Windows.Forms.Button
    Friend WithEvents Locked_LED As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Mode_Error_LED As System.Windows.Forms.Button
    Friend WithEvents Heater_LED As System.Windows.Forms.Button
    Friend WithEvents Smode_LED As System.Windows.Forms.Button
    Friend WithEvents Pmode_LED As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PModeMinTextbox As System.Windows.Forms.TextBox
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents PMX_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PMN_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SMX_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SMN_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Intensity_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Offset_NumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
