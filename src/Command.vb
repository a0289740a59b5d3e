''' <summary>
''' Settings dialog that turns each edit into one queued command. It fills CommandCode and Param1
''' to Param3, then raises NewCommandFlag. Its layout is restored from the MainForm Hold fields
''' each time it opens.
''' </summary>
Public Class Command

    ''' <summary>
    ''' Outgoing command slots read by code elsewhere. Each handler that queues a command writes
    ''' CommandCode and Param1 to Param3 before it sets NewCommandFlag to 1.
    ''' </summary>
    Public CommandCode As Integer = 0
    Public Param1 As Integer = 0
    Public Param2 As Integer = 0
    Public Param3 As Integer = 0

    Public CommandMon As Integer = 0
    Public Param1Mon As Integer = 0
    Public Param2Mon As Integer = 0
    Public Param3Mon As Integer = 0
    Public PreviousCommandMon As Integer = 0
    Public PreviousParam1Mon As Integer = 0
    Public PreviousParam2Mon As Integer = 0
    Public PreviousParam3Mon As Integer = 0

    Public Value0mon As Integer = 0
    Public Value1Mon As Integer = 0
    Public Value2Mon As Integer = 0
    Public Value3Mon As Integer = 0
    Public PreviousValue0mon As Integer = 0
    Public PreviousValue1Mon As Integer = 0
    Public PreviousValue2Mon As Integer = 0
    Public PreviousValue3Mon As Integer = 0

    ''' <summary>
    ''' Set to 1 by each handler that queues a command, always after the command slots are filled.
    ''' Nothing in this class clears it.
    ''' </summary>
    Public NewCommandFlag As Integer = 0
    ''' <summary>
    ''' This class reads it but never sets it. When it is nonzero, the Param1 and Param2 click
    ''' handlers do nothing, and the mode-limit and gain handlers store their value without queuing
    ''' a command.
    ''' </summary>
    Public LoadLCBFlag As Integer = 0

    ''' <summary>
    ''' Shared scratch target for Double.TryParse in every text-box handler. Each handler reads it
    ''' only inside its own successful-parse branch.
    ''' </summary>
    Dim TypedValue As Double = 0

    ''' <summary>
    ''' Rebuilds the dialog from MainForm's Hold fields written by Command_FormClosing. The chosen
    ''' state, its parameter ranges and values, and the control register reappear as they were left.
    ''' </summary>
    Private Sub Command_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CommandState is restored first because the parameter and send handlers choose their
        ' target field by it.
        MainForm.CommandState = MainForm.CommandStateHold
        ComboBox_State.Text = MainForm.CommandStateSelectHold
        Param1_Label.Text = MainForm.Param1LabelTextHold
        Param1_Label.Visible = MainForm.Param1LabelVisibleHold
        ' Minimum and Maximum are set before Value because NumericUpDown raises
        ' ArgumentOutOfRangeException for a Value outside its current range. The restored range
        ' has to be in place first.
        Param1_NumericUpDown.Minimum = MainForm.Param1MinimumHold
        Param1_NumericUpDown.Maximum = MainForm.Param1MaximumHold
        Param1_NumericUpDown.Value = MainForm.Param1ValueHold
        Param1_NumericUpDown.Visible = MainForm.param1VisibleHold
        Param1S_Label.Visible = MainForm.Param1sVisibleHold
        Param2_Label.Text = MainForm.Param2LabelTextHold
        Param2_Label.Visible = MainForm.Param2LabelVisibleHold
        Param2_NumericUpDown.Minimum = MainForm.Param2MinimumHold
        Param2_NumericUpDown.Maximum = MainForm.Param2MaximumHold
        Param2_NumericUpDown.Value = MainForm.Param2ValueHold
        Param2_NumericUpDown.Visible = MainForm.param2VisibleHold
        Param2S_Label.Visible = MainForm.Param2sVisibleHold
        ' Restores the register from its held copy. Bit 0 picks the lock side and bits 1 and 2
        ' pick the lock type; both are decoded below into the combo boxes and MainForm's readouts.
        MainForm.Control_Register = MainForm.Control_RegisterHold
        ' Bit 0 set means Blue. For example, a register of 5 (binary 101) gives Blue, and its bits
        ' 1 and 2 equal 4, which gives Intensity S-Mode.
        If (MainForm.Control_Register And &H1) = &H1 Then
            ComboBox_Lock_Side.Text = "Blue"
            MainForm.Lock_Side_Value.Text = "Blue (Shorter)"
        Else
            ComboBox_Lock_Side.Text = "Red"
            MainForm.Lock_Side_Value.Text = "Red (Longer)"
        End If

        ' Masking with 6 isolates bits 1 and 2: 2 is P-Mode and 4 is S-Mode. Both 0 and 6 fall
        ' through to Frequency.
        If (MainForm.Control_Register And &H6) = &H2 Then
            ComboBox_Lock_Type.Text = "Intensity P-Mode"
            MainForm.Lock_Type_Value.Text = "Intensity P-Mode"
        Else
            If (MainForm.Control_Register And &H6) = &H4 Then
                ComboBox_Lock_Type.Text = "Intensity S-Mode"
                MainForm.Lock_Type_Value.Text = "Intensity S-Mode"
            Else
                ComboBox_Lock_Type.Text = "Frequency"
                MainForm.Lock_Type_Value.Text = "Frequency"
            End If
        End If
        ' Raw values span 0 to 1023 for 0 to 5 volts, so each is shown as raw * 5 / 1023. For
        ' example, 512 gives 2.5024, shown as "2.50".
        PModeMin_TextBox.Text = (MainForm.PModeMin * 5 / 1023).ToString("0.00")
        SModeMin_TextBox.Text = (MainForm.SModeMin * 5 / 1023).ToString("0.00")
        PModeMax_TextBox.Text = (MainForm.PModeMax * 5 / 1023).ToString("0.00")
        SModeMax_TextBox.Text = (MainForm.SModeMax * 5 / 1023).ToString("0.00")
        ' Gains are shown raw, with no voltage scaling.
        PG_NumericUpDown.Value = MainForm.ProportionalGain
        IG_NumericUpDown.Value = MainForm.IntegralGain
        DG_NumericUpDown.Value = MainForm.DifferentialGain
        Offset_TextBox.Text = (MainForm.Offset * 5 / 1023).ToString("0.00")
        Intensity_TextBox.Text = (MainForm.Intensity * 5 / 1023).ToString("0.00")

        ' Clears parameter slots left by earlier commands. CommandCode and NewCommandFlag are not
        ' touched here.
        Param1 = 0
        Param2 = 0
        Param3 = 0
        Diags_Visible_CheckBox.Checked = MainForm.DiagnosticReadouts

        ' These two writes come last so the guarded combo box handlers ignore selection changes
        ' raised by the assignments above. After an earlier close, CommandClosing is still 2 until
        ' this line.
        MainForm.CommandClosing = 0
        MainForm.CommandLoaded = 1
    End Sub

    ''' <summary>
    ''' Reconfigures the two parameter inputs for the chosen state and records its number, 0 to 7,
    ''' in MainForm.CommandState. No command is queued here; that happens only on the send buttons.
    ''' </summary>
    Private Sub ComboBox_State_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_State.SelectedIndexChanged
        ' Skips changes raised while either form is still loading or while this dialog is closing.
        If MainForm.MFLoaded = 1 And MainForm.CommandLoaded = 1 And MainForm.CommandClosing = 0 Then
            If ComboBox_State.Text = "Startup" Then
                Param1_Label.Text = "Timeout"
                Param1_Label.Visible = True
                Param1_NumericUpDown.Minimum = 1
                Param1_NumericUpDown.Maximum = 600
                ' Durations are held in tenths of a second and shown in seconds, so a Duration0 of
                ' 600 shows as 60. A held value outside 1 to 600 seconds makes this assignment
                ' throw.
                Param1_NumericUpDown.Value = MainForm.Duration0 / 10
                Param1_NumericUpDown.Visible = True
                Param1S_Label.Visible = True
                ' Startup has a single parameter, so Param2 is hidden and zeroed and nothing stale
                ' is shown or copied into the Hold fields.
                Param2_Label.Text = ""
                Param2_Label.Visible = False
                Param2_NumericUpDown.Minimum = 0
                Param2_NumericUpDown.Maximum = 10
                Param2_NumericUpDown.Value = 0
                Param2_NumericUpDown.Visible = False
                Param2S_Label.Visible = False
                MainForm.CommandState = 0
            Else
                If ComboBox_State.Text = "Warmup" Then
                    Param1_Label.Text = "Timeout"
                    Param1_Label.Visible = True
                    Param1_NumericUpDown.Minimum = 10
                    Param1_NumericUpDown.Maximum = 1800
                    Param1_NumericUpDown.Value = MainForm.Duration1 / 10
                    Param1_NumericUpDown.Visible = True
                    Param1S_Label.Visible = True

                    Param2_Label.Text = "Mode Period"
                    Param2_Label.Visible = True
                    Param2_NumericUpDown.Minimum = 1
                    Param2_NumericUpDown.Maximum = 180
                    ' The mode period is also held in tenths of a second; for example, 300 shows
                    ' as 30.
                    Param2_NumericUpDown.Value = MainForm.ModePeriod / 10
                    Param2_NumericUpDown.Visible = True
                    Param2S_Label.Visible = True
                    MainForm.CommandState = 1
                Else
                    If ComboBox_State.Text = "Heating" Then
                        Param1_Label.Text = "Duration"
                        Param1_Label.Visible = True
                        Param1_NumericUpDown.Minimum = 1
                        Param1_NumericUpDown.Maximum = 600
                        Param1_NumericUpDown.Value = MainForm.Duration2 / 10
                        Param1_NumericUpDown.Visible = True
                        Param1S_Label.Visible = True
                        Param2_Label.Text = "Heater Drive"
                        Param2_Label.Visible = True
                        Param2_NumericUpDown.Minimum = 0
                        Param2_NumericUpDown.Maximum = 100
                        ' Heater drive is held as 0 to 255 and shown as a percentage; for example,
                        ' 128 * 100 / 255 is about 50.2.
                        Param2_NumericUpDown.Value = MainForm.HeaterValue2 * 100 / 255
                        Param2_NumericUpDown.Visible = True
                        ' No seconds label here, since the value is a percentage.
                        Param2S_Label.Visible = False

                        MainForm.CommandState = 2
                    Else
                        If ComboBox_State.Text = "Locking" Then
                            Param1_Label.Text = "Lock Valid Duration"
                            Param1_Label.Visible = True
                            Param1_NumericUpDown.Minimum = 1
                            Param1_NumericUpDown.Maximum = 300
                            Param1_NumericUpDown.Value = MainForm.Duration3 / 10
                            Param1_NumericUpDown.Visible = True
                            Param1S_Label.Visible = True
                            Param2_Label.Text = "Locking Tolerance"
                            Param2_Label.Visible = True
                            Param2_NumericUpDown.Minimum = 1
                            Param2_NumericUpDown.Maximum = 511
                            ' Locking tolerance is shown and sent unscaled, within 1 to 511.
                            Param2_NumericUpDown.Value = MainForm.LockingTolerance
                            Param2_NumericUpDown.Visible = True
                            Param2S_Label.Visible = False
                            MainForm.CommandState = 3
                        Else
                            If ComboBox_State.Text = "Cooling" Then
                                Param1_Label.Text = "Duration"
                                Param1_Label.Visible = True
                                Param1_NumericUpDown.Minimum = 1
                                Param1_NumericUpDown.Maximum = 1800
                                Param1_NumericUpDown.Value = MainForm.Duration4 / 10
                                Param1_NumericUpDown.Visible = True
                                Param1S_Label.Visible = True
                                Param2_Label.Text = "Heater Drive"
                                Param2_Label.Visible = True
                                Param2_NumericUpDown.Minimum = 0
                                Param2_NumericUpDown.Maximum = 100
                                Param2_NumericUpDown.Value = MainForm.HeaterValue4 * 100 / 255
                                Param2_NumericUpDown.Visible = True
                                Param2S_Label.Visible = False

                                MainForm.CommandState = 4
                            Else
                                If ComboBox_State.Text = "Locked" Then
                                    Param1_Label.Text = "Relock Delay"
                                    Param1_Label.Visible = True
                                    ' Relock delay has a 30-second minimum, the highest minimum of
                                    ' any state.
                                    Param1_NumericUpDown.Minimum = 30
                                    Param1_NumericUpDown.Maximum = 1800
                                    Param1_NumericUpDown.Value = MainForm.Duration5 / 10
                                    Param1_NumericUpDown.Visible = True
                                    Param1S_Label.Visible = True
                                    Param2_Label.Text = "Relock Count"
                                    Param2_NumericUpDown.Minimum = 0
                                    Param2_NumericUpDown.Maximum = 9999
                                    ' Relock count is a plain count, shown as held.
                                    Param2_NumericUpDown.Value = MainForm.ReLockCount
                                    Param2_Label.Visible = True
                                    Param2_NumericUpDown.Visible = True
                                    Param2S_Label.Visible = False

                                    MainForm.CommandState = 5
                                Else
                                    If ComboBox_State.Text = "Hangout" Then
                                        Param1_Label.Text = "Duration"
                                        ' Hangout is the only state whose duration may be zero.
                                        Param1_NumericUpDown.Minimum = 0
                                        Param1_NumericUpDown.Maximum = 1800
                                        Param1_NumericUpDown.Value = MainForm.Duration6 / 10
                                        Param1_Label.Visible = True
                                        Param1_NumericUpDown.Visible = True
                                        Param1S_Label.Visible = True
                                        Param2_Label.Text = "Heater Drive"
                                        Param2_Label.Visible = True
                                        Param2_NumericUpDown.Minimum = 0
                                        Param2_NumericUpDown.Maximum = 100
                                        Param2_NumericUpDown.Value = MainForm.HeaterValue6 * 100 / 255
                                        Param2_NumericUpDown.Visible = True
                                        Param2S_Label.Visible = False
                                        MainForm.CommandState = 6
                                    Else
                                        ' Error only hides the Param2 controls and leaves their
                                        ' range and value as the previous state set them.
                                        If ComboBox_State.Text = "Error" Then
                                            Param1_Label.Text = "Retry Delay"
                                            Param1_Label.Visible = True
                                            Param1_NumericUpDown.Minimum = 1
                                            Param1_NumericUpDown.Maximum = 1800
                                            Param1_NumericUpDown.Value = MainForm.Duration7 / 10
                                            Param1_NumericUpDown.Visible = True
                                            Param1S_Label.Visible = True
                                            Param2_Label.Text = ""
                                            Param2_Label.Visible = False
                                            Param2_NumericUpDown.Visible = False
                                            Param2S_Label.Visible = False
                                            ' Text matching no branch leaves CommandState and the
                                            ' controls unchanged.
                                            MainForm.CommandState = 7


                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues a parameter update for the selected state; CommandCode becomes 10 plus CommandState,
    ''' so 10 to 17. Param1 goes back to tenths of a second, so 60 s is sent as 600.
    ''' </summary>
    Private Sub Send_State_Parameters_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Send_State_Parameters_Button.Click
        CommandCode = MainForm.CommandState + 10
        ' Convert.ToInt32 rounds the decimal to even before scaling, so 12.5 becomes 12 and then
        ' 120.
        Param1 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10

        ' These four tests cover states 0 to 7 without overlap. Param2 uses tenths of a second for
        ' the mode period, a 0 to 255 drive for the heater percentages, and the raw value
        ' otherwise.
        If MainForm.CommandState = 0 Or MainForm.CommandState = 7 Then Param2 = 0
        If MainForm.CommandState = 1 Then Param2 = Convert.ToInt32(Param2_NumericUpDown.Value) * 10
        ' Converts a percentage back to 0 to 255 with round-to-even: 50 gives 127.5, which becomes
        ' 128, and 100 gives 255.
        If MainForm.CommandState = 2 Or MainForm.CommandState = 4 Or MainForm.CommandState = 6 Then Param2 = Convert.ToInt32(Param2_NumericUpDown.Value * 255 / 100)
        ' The decimal is narrowed to Integer implicitly here, with the same round-to-even rule.
        If MainForm.CommandState = 3 Or MainForm.CommandState = 5 Then Param2 = Param2_NumericUpDown.Value

        ' The flag is raised only after all slots are set. ParametersHaveChanged records 10 as the
        ' latest edit, and a successful save in this dialog sets it back to 0.
        NewCommandFlag = 1
        MainForm.ParametersHaveChanged = 10

    End Sub

    ''' <summary>
    ''' Uses the same parameter encoding as Send_State_Parameters, but CommandCode is 20 plus
    ''' CommandState. Param3 carries 200 plus ten times the state, so Locked (5) gives 250.
    ''' </summary>
    Private Sub Command_Send_State_Change_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Send_State_Change_Button.Click

        CommandCode = MainForm.CommandState + 20
        ' This parameter encoding repeats Send_State_Parameters line for line, so a change to one
        ' block needs the same change in the other.
        Param1 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10

        If MainForm.CommandState = 0 Or MainForm.CommandState = 7 Then Param2 = 0
        If MainForm.CommandState = 1 Then Param2 = Convert.ToInt32(Param2_NumericUpDown.Value) * 10
        If MainForm.CommandState = 2 Or MainForm.CommandState = 4 Or MainForm.CommandState = 6 Then Param2 = Convert.ToInt32(Param2_NumericUpDown.Value * 255 / 100)
        If MainForm.CommandState = 3 Or MainForm.CommandState = 5 Then Param2 = Param2_NumericUpDown.Value

        ' Only the state-change command sets Param3 from the state; for example, Heating (2) gives
        ' 220.
        Param3 = MainForm.CommandState * 10 + 200

        NewCommandFlag = 1
        ' Records 20, a state change, as the latest unsaved edit.
        MainForm.ParametersHaveChanged = 20

    End Sub
    ''' <summary>
    ''' Writes the displayed seconds back to the current state's Duration field in tenths. Switching
    ''' to another state and back then reloads the edited value through
    ''' ComboBox_State_SelectedIndexChanged.
    ''' </summary>
    Private Sub Param1_NumericUpDown_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Param1_NumericUpDown.Click
        If LoadLCBFlag = 0 Then
            ' Each test selects one of eight fields, so a CommandState outside 0 to 7 stores
            ' nothing.
            If MainForm.CommandState = 0 Then MainForm.Duration0 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 1 Then MainForm.Duration1 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 2 Then MainForm.Duration2 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 3 Then MainForm.Duration3 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 4 Then MainForm.Duration4 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 5 Then MainForm.Duration5 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 6 Then MainForm.Duration6 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
            If MainForm.CommandState = 7 Then MainForm.Duration7 = Convert.ToInt32(Param1_NumericUpDown.Value) * 10
        End If
    End Sub

    ''' <summary>
    ''' Stores Param2 into the MainForm field for the current state, using the same scaling as the
    ''' send buttons. States 0 and 7 have no second parameter and store nothing.
    ''' </summary>
    Private Sub Param2_NumericUpDown_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Param2_NumericUpDown.Click
        If LoadLCBFlag = 0 Then
            If MainForm.CommandState = 1 Then MainForm.ModePeriod = Convert.ToInt32(Param2_NumericUpDown.Value) * 10
            ' All three heater states write the single HeaterDrive field.
            If MainForm.CommandState = 2 Or MainForm.CommandState = 4 Or MainForm.CommandState = 6 Then MainForm.HeaterDrive = Convert.ToInt32(Param2_NumericUpDown.Value * 255 / 100)
            If MainForm.CommandState = 3 Then MainForm.LockingTolerance = Convert.ToInt32(Param2_NumericUpDown.Value)
            If MainForm.CommandState = 5 Then MainForm.ReLockCount = Convert.ToInt32(Param2_NumericUpDown.Value)
        End If
    End Sub

    ''' <summary>
    ''' Changes only bits 1 and 2 of the control register, refreshes MainForm's lock-type readouts,
    ''' and queues the whole register as command 41.
    ''' </summary>
    Private Sub ComboBox_Lock_Type_selectedindexchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Lock_Type.SelectedIndexChanged
        If MainForm.MFLoaded = 1 And MainForm.CommandLoaded = 1 And MainForm.CommandClosing = 0 Then
            ' Bits 1 and 2 are cleared first so the Or below sets at most one lock type. &HFFF9
            ' keeps bit 0, the lock side.
            MainForm.Control_Register = MainForm.Control_Register And &HFFF9

            If ComboBox_Lock_Type.Text = "Frequency" Then
                MainForm.Lock_Type_Value.Text = "Frequency"
                ' In Frequency mode the shared readout shows the offset; in the intensity modes it
                ' shows the reference level. Both are scaled from 0 to 1023 into volts.
                MainForm.Offset_Intensity_Label.Text = "Mode Offset:"
                MainForm.Offset_Intensity_Value.Text = (MainForm.Offset * 5 / 1023).ToString("0.00")
                ' Or &H0 leaves the register as cleared, because Frequency is the case with both
                ' bits clear.
                MainForm.Control_Register = MainForm.Control_Register Or &H0
            Else
                If ComboBox_Lock_Type.Text = "Intensity P-Mode" Then
                    MainForm.Lock_Type_Value.Text = "Intensity P-Mode"
                    MainForm.Offset_Intensity_Label.Text = "Reference Level:"
                    MainForm.Offset_Intensity_Value.Text = (MainForm.Intensity * 5 / 1023).ToString("0.00")
                    MainForm.Control_Register = MainForm.Control_Register Or &H2
                Else
                    If ComboBox_Lock_Type.Text = "Intensity S-Mode" Then
                        MainForm.Lock_Type_Value.Text = "Intensity S-Mode"
                        MainForm.Offset_Intensity_Label.Text = "Reference Level:"
                        MainForm.Offset_Intensity_Value.Text = (MainForm.Intensity * 5 / 1023).ToString("0.00")
                        MainForm.Control_Register = MainForm.Control_Register Or &H4
                    End If
                End If
            End If

            ' Param1 carries the full register; for example, Blue with S-Mode gives 5. Param2 and
            ' Param3 are zeroed so values from an earlier command do not go out with it.
            Param1 = MainForm.Control_Register
            Param2 = 0
            Param3 = 0
            CommandCode = 41
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 41

        End If
    End Sub

    Private Sub ComboBox_Lock_Side_selectedindexchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Lock_Side.SelectedIndexChanged
        If MainForm.MFLoaded = 1 And MainForm.CommandLoaded = 1 And MainForm.CommandClosing = 0 Then

            ' Only the exact text "Blue (Shorter)" sets bit 0; any other text clears it and shows
            ' Red.
            If ComboBox_Lock_Side.Text = "Blue (Shorter)" Then
                MainForm.Lock_Side_Value.Text = "Blue (Shorter)"
                MainForm.Control_Register = MainForm.Control_Register Or &H1

            Else
                MainForm.Lock_Side_Value.Text = "Red (Longer)"
                ' &HFFFE clears bit 0 and keeps lock-type bits 1 and 2.
                MainForm.Control_Register = MainForm.Control_Register And &HFFFE
            End If

            Param1 = MainForm.Control_Register
            Param2 = 0
            Param3 = 0

            ' Uses command 41, the same as the lock-type handler, since both send the same
            ' register.
            CommandCode = 41
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 41
        End If
    End Sub

    ''' <summary>
    ''' Clamps the typed offset to -2.5 to 2.5 volts, converts it to the 0 to 1023 scale, and queues
    ''' command 40. That command carries both offset and intensity, so both are sent together.
    ''' </summary>
    Private Sub Mode_Offset_TextBox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Offset_TextBox.Click
        ' On a failed parse, OffsetValue keeps its last value and the box is rewritten from it
        ' below; for example, "abc" reverts to the previous offset.
        If Double.TryParse(Offset_TextBox.Text, TypedValue) Then
            ' The bounds are inclusive: "3" is stored as 2.5 and shown as "2.50".
            If TypedValue <= -2.5 Then
                MainForm.OffsetValue = -2.5
                Offset_TextBox.Text = "-2.50"
            ElseIf TypedValue >= 2.5 Then
                MainForm.OffsetValue = 2.5
                Offset_TextBox.Text = "2.50"
            Else
                MainForm.OffsetValue = TypedValue
                Offset_TextBox.Text = TypedValue.ToString("0.00")
            End If
        End If
        ' Rewrites the box from the stored value on every path, so the display matches what is
        ' sent.
        Offset_TextBox.Text = MainForm.OffsetValue.ToString("0.00")
        ' Converts volts to raw: 1.0 gives 204.6 and -2.5 gives -511.5 before being stored in
        ' Offset.
        MainForm.Offset = MainForm.OffsetValue * 1023 / 5
        ' MainForm's shared readout shows the offset only in Frequency mode, when bits 1 and 2 are
        ' both clear.
        If (MainForm.Control_Register And &H6) = 0 Then MainForm.Offset_Intensity_Value.Text = Offset_TextBox.Text
        Param1 = MainForm.Offset
        Param2 = MainForm.Intensity
        Param3 = 0
        CommandCode = 40
        NewCommandFlag = 1
        MainForm.ParametersHaveChanged = 40
    End Sub

    ''' <summary>
    ''' Follows the same flow as the offset handler, with the reference level clamped to 0.25 to
    ''' 4.75 volts and sent as Param2 of command 40.
    ''' </summary>
    Private Sub Mode_intensity_TextBox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Intensity_TextBox.Click
        If Double.TryParse(Intensity_TextBox.Text, TypedValue) Then
            If TypedValue <= 0.25 Then
                MainForm.IntensityValue = 0.25
                Intensity_TextBox.Text = "0.25"
            ElseIf TypedValue >= 4.75 Then
                MainForm.IntensityValue = 4.75
                Intensity_TextBox.Text = "4.75"
            Else
                MainForm.IntensityValue = TypedValue
                Intensity_TextBox.Text = TypedValue.ToString("0.00")
            End If
        End If
        Intensity_TextBox.Text = MainForm.IntensityValue.ToString("0.00")
        ' For example, 2.5 V gives 511.5 and 0.25 V gives 51.15.
        MainForm.Intensity = MainForm.IntensityValue * 1023 / 5
        ' Shown on MainForm only in an intensity mode, the reverse of the offset handler's test.
        If (MainForm.Control_Register And &H6) <> 0 Then MainForm.Offset_Intensity_Value.Text = Intensity_TextBox.Text
        Param1 = MainForm.Offset
        Param2 = MainForm.Intensity
        Param3 = 0
        CommandCode = 40
        NewCommandFlag = 1
        MainForm.ParametersHaveChanged = 40
    End Sub

    ''' <summary>
    ''' Clamps the P-mode minimum to between 0 and one volt below the P-mode maximum, keeping the
    ''' pair at least 1 V apart. For example, with a maximum of 4.00, typing 3.5 stores 3.00.
    ''' </summary>
    Private Sub PModeMinTextbox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PModeMin_TextBox.Click
        If Double.TryParse(PModeMin_TextBox.Text, TypedValue) Then
            ' Zero or negative input is pinned to 0 before the upper bound is checked.
            If TypedValue <= 0 Then
                MainForm.PModeMinValue = 0
                PModeMin_TextBox.Text = "0.00"
            Else
                If TypedValue >= MainForm.PModeMaxValue - 1 Then
                    MainForm.PModeMinValue = MainForm.PModeMaxValue - 1
                    PModeMin_TextBox.Text = (MainForm.PModeMaxValue - 1).ToString("0.00")
                Else
                    MainForm.PModeMinValue = TypedValue
                    PModeMin_TextBox.Text = TypedValue.ToString("0.00")
                End If
            End If
        Else
            ' Unparseable text reverts to the held value without changing it.
            PModeMin_TextBox.Text = MainForm.PModeMinValue.ToString("0.00")
        End If
        ' Recomputed on every path, so the raw value always follows the held volts.
        MainForm.PModeMin = MainForm.PModeMinValue * 1023 / 5

        ' With LoadLCBFlag nonzero, the new limit is stored but no command is queued.
        If LoadLCBFlag = 0 Then
            Param1 = MainForm.PModeMin
            Param2 = 0
            Param3 = 0
            CommandCode = 31
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 31
        End If
    End Sub

    ''' <summary>
    ''' Applies the same clamping as the P-mode minimum, against the S-mode maximum, and queues
    ''' command 33.
    ''' </summary>
    Private Sub SModeMin_TextBox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SModeMin_TextBox.Click
        If Double.TryParse(SModeMin_TextBox.Text, TypedValue) Then
            If TypedValue <= 0 Then
                MainForm.SModeMinValue = 0
                SModeMin_TextBox.Text = "0.000"
            Else
                If TypedValue >= MainForm.SModeMaxValue - 1 Then
                    MainForm.SModeMinValue = MainForm.SModeMaxValue - 1
                    SModeMin_TextBox.Text = (MainForm.SModeMaxValue - 1).ToString("0.00")
                Else
                    MainForm.SModeMinValue = TypedValue
                    SModeMin_TextBox.Text = TypedValue.ToString("0.00")
                End If
            End If
        Else
            SModeMin_TextBox.Text = MainForm.SModeMinValue.ToString("0.00")
        End If
        MainForm.SModeMin = MainForm.SModeMinValue * 1023 / 5

        If LoadLCBFlag = 0 Then
            Param1 = MainForm.SModeMin
            Param2 = 0
            Param3 = 0
            CommandCode = 33
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 32
        End If
    End Sub

    ''' <summary>
    ''' Clamps the P-mode maximum to between one volt above the P-mode minimum and 5 volts, with the
    ''' 5-volt bound tested first. For example, with a minimum of 2.00, typing 2.4 stores 3.00.
    ''' </summary>
    Private Sub PModeMax_TextBox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PModeMax_TextBox.Click
        If Double.TryParse(PModeMax_TextBox.Text, TypedValue) Then
            If TypedValue >= 5 Then
                MainForm.PModeMaxValue = 5
                PModeMax_TextBox.Text = "5.00"
            Else
                If TypedValue <= MainForm.PModeMinValue + 1 Then
                    MainForm.PModeMaxValue = MainForm.PModeMinValue + 1
                    PModeMax_TextBox.Text = (MainForm.PModeMinValue + 1).ToString("0.00")
                Else
                    MainForm.PModeMaxValue = TypedValue
                    PModeMax_TextBox.Text = TypedValue.ToString("0.00")
                End If
            End If
        Else
            PModeMax_TextBox.Text = MainForm.PModeMaxValue.ToString("0.00")
        End If
        MainForm.PModeMax = MainForm.PModeMaxValue * 1023 / 5

        If LoadLCBFlag = 0 Then
            Param1 = MainForm.PModeMax
            Param2 = 0
            Param3 = 0
            CommandCode = 32
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 33
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the P-mode maximum handler against the S-mode minimum and queues command 34.
    ''' </summary>
    Private Sub SModeMax_TextBox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SModeMax_TextBox.Click
        If Double.TryParse(SModeMax_TextBox.Text, TypedValue) Then
            If TypedValue >= 5 Then
                MainForm.SModeMaxValue = 5
                SModeMax_TextBox.Text = "5.00"
            Else
                If TypedValue <= MainForm.SModeMinValue + 1 Then
                    MainForm.SModeMaxValue = MainForm.SModeMinValue + 1
                    SModeMax_TextBox.Text = (MainForm.SModeMinValue + 1).ToString("0.00")
                Else
                    MainForm.SModeMaxValue = TypedValue
                    SModeMax_TextBox.Text = TypedValue.ToString("0.00")
                End If
            End If
        Else
            SModeMax_TextBox.Text = MainForm.SModeMaxValue.ToString("0.00")
        End If
        MainForm.SModeMax = MainForm.SModeMaxValue * 1023 / 5

        If LoadLCBFlag = 0 Then
            Param1 = MainForm.SModeMax
            Param2 = 0
            Param3 = 0
            CommandCode = 34
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 34
        End If
    End Sub

    ''' <summary>
    ''' Gains are whole numbers rounded by Convert.ToInt32. The value is stored even when
    ''' LoadLCBFlag blocks the command; proportional gain uses command 36.
    ''' </summary>
    Private Sub PG_NumericUpDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PG_NumericUpDown.Click
        MainForm.ProportionalGain = Convert.ToInt32(PG_NumericUpDown.Value)
        If LoadLCBFlag = 0 Then
            Param1 = MainForm.ProportionalGain
            Param2 = 0
            Param3 = 0
            CommandCode = 36
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 36
        End If
    End Sub

    ''' <summary>
    ''' Integral gain follows the same pattern, as command 37.
    ''' </summary>
    Private Sub IG_NumericUpDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IG_NumericUpDown.Click
        MainForm.IntegralGain = Convert.ToInt32(IG_NumericUpDown.Value)
        If LoadLCBFlag = 0 Then
            Param1 = MainForm.IntegralGain
            Param2 = 0
            Param3 = 0
            CommandCode = 37
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 37
        End If
    End Sub

    ''' <summary>
    ''' Differential gain follows the same pattern, as command 38.
    ''' </summary>
    Private Sub DG_NumericUpDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DG_NumericUpDown.Click
        MainForm.DifferentialGain = Convert.ToInt32(DG_NumericUpDown.Value)
        If LoadLCBFlag = 0 Then
            Param1 = MainForm.DifferentialGain
            Param2 = 0
            Param3 = 0
            CommandCode = 38
            NewCommandFlag = 1
            MainForm.ParametersHaveChanged = 38

        End If
    End Sub

    Private Sub command_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub
    Private Sub command_closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the defaults dialog closes. ParametersHaveChanged is then set to 20
    ''' whatever that dialog returned.
    ''' </summary>
    Private Sub Load_Default_Parameters_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Load_Default_Parameters_Button.Click
        LoadDefaultParameters.ShowDialog()
        MainForm.ParametersHaveChanged = 20
    End Sub

    Private Sub Load_User_Parameters_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Load_User_Parameters_Button.Click
        ' Unlike the defaults button, this leaves ParametersHaveChanged as it was.
        LoadUserParameters.ShowDialog()
    End Sub

    Private Sub Save_User_Parameters_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_User_Parameters_Button.Click
        ' This also runs only after the save dialog has closed; a cancelled save leaves the
        ' parameters changed.
        If SaveUserParameters.ShowDialog() = DialogResult.OK Then MainForm.ParametersHaveChanged = 0
    End Sub

    ''' <summary>
    ''' Copies the dialog's layout, the control register and the diagnostics choice into MainForm's
    ''' Hold fields so Command_Load can restore them on the next opening.
    ''' </summary>
    Private Sub Command_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' CommandClosing is 1 while copying and 2 afterwards. The guarded handlers act only at 0,
        ' so they stay inactive from here until the next Load finishes.
        MainForm.CommandClosing = 1
        MainForm.CommandStateHold = MainForm.CommandState
        MainForm.CommandStateSelectHold = ComboBox_State.Text
        MainForm.Param1LabelTextHold = Param1_Label.Text
        MainForm.Param1LabelVisibleHold = Param1_Label.Visible
        MainForm.Param1MinimumHold = System.Convert.ToInt32(Param1_NumericUpDown.Minimum)
        MainForm.Param1MaximumHold = System.Convert.ToInt32(Param1_NumericUpDown.Maximum)
        ' Convert.ToInt32 rounds the decimal, so a heater percentage of about 50.2 is held, and
        ' later restored, as 50.
        MainForm.Param1ValueHold = System.Convert.ToInt32(Param1_NumericUpDown.Value)
        MainForm.param1VisibleHold = Param1_NumericUpDown.Visible
        MainForm.Param1sVisibleHold = Param1S_Label.Visible
        MainForm.Param2LabelTextHold = Param2_Label.Text
        MainForm.Param2LabelVisibleHold = Param2_Label.Visible
        MainForm.Param2MinimumHold = System.Convert.ToInt32(Param2_NumericUpDown.Minimum)
        MainForm.Param2MaximumHold = System.Convert.ToInt32(Param2_NumericUpDown.Maximum)
        MainForm.Param2ValueHold = System.Convert.ToInt32(Param2_NumericUpDown.Value)
        MainForm.param2VisibleHold = Param2_NumericUpDown.Visible
        MainForm.Param2sVisibleHold = Param2S_Label.Visible
        MainForm.Control_RegisterHold = MainForm.Control_Register
        MainForm.DiagnosticReadouts = Diags_Visible_CheckBox.Checked
        MainForm.CommandClosing = 2
    End Sub

    Private Sub Command_Close_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command_Close_Button.Click
        ' Close raises FormClosing, which saves the layout before the form goes away.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows or hides MainForm's diagnostic labels and values together and records the choice in
    ''' DiagnosticReadouts.
    ''' </summary>
    Private Sub Diags_Visible_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Diags_Visible_CheckBox.CheckedChanged
        ' Acts only while the dialog is open. After an earlier close, the Checked assignment in
        ' Command_Load arrives while CommandClosing is still 2, so it is ignored.
        If MainForm.CommandClosing = 0 Then
            If Diags_Visible_CheckBox.Checked Then
                MainForm.Diag0_Label.Visible = True
                MainForm.Diag1_Value.Visible = True
                MainForm.Diag1_Label.Visible = True
                MainForm.Diag2_Value.Visible = True
                MainForm.Diag2_Label.Visible = True
                MainForm.Diag3_Value.Visible = True
                MainForm.Diag3_Label.Visible = True
                MainForm.Diag4_Value.Visible = True
                MainForm.DiagnosticReadouts = True
            Else
                MainForm.Diag0_Label.Visible = False
                MainForm.Diag1_Label.Visible = False
                MainForm.Diag2_Label.Visible = False
                MainForm.Diag3_Label.Visible = False
                MainForm.Diag1_Value.Visible = False
                MainForm.Diag2_Value.Visible = False
                MainForm.Diag3_Value.Visible = False
                MainForm.Diag4_Value.Visible = False
                MainForm.DiagnosticReadouts = False
            End If
        End If
    End Sub

    Private Sub Reference_Level_TextBox_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Intensity_TextBox.Click

    End Sub

End Class
