Partial Public Class Config
    Inherits Form

    '/// <summary>
    '/// disable-enable or show-hide objects with that tag number associated
    '/// </summary>
    '/// <param name="sender"></param>
    Private Sub DisableOrEnableObjectsByTag(ByVal sender As Object)

        ' Static, so its two entries keep their values from one call to the next. Only the
        ' Dual_Voltage_Mode tick branch writes them: the recorded channel text and the transformer
        ' ratio text.
        Static obj(1) As String
        ' Indexed by the position of the ticked chkATT box, 0 to 3, and by that position's
        ' partner. Entries 0 to 3 are the AN1 to AN4 range boxes.
        Dim anRangeBoxes() As ComboBox = {AN1_E_Range, AN2_E_Range, AN3_E_Range, AN4_E_Range, AN1_and_AN2_Measurement_Mode, AN3_and_AN4_Measurement_Mode}
        Dim chRatio() As TextBox = {AN1_E_Channel_Ratio, AN2_E_Channel_Ratio, AN3_E_Channel_Ratio, AN4_E_Channel_Ratio}
        ' Pairs positions 0 with 1 and 2 with 3. Each attenuator box therefore also reaches the
        ' other channel of its pair.
        Dim partnerIndex() As Integer = {1, 0, 3, 2}

        ' sender is typed Object, so Name, Checked and SelectedItem are all late-bound here. A
        ' control that lacks one of these members fails at run time, not at compile time.
        Select Case sender.name.ToString
            Case "Require_HTTP_Authorization"
                ' The user name and password fields follow the tick, and so do their labels. The
                ' same pattern repeats for the admin pair below.
                enable_disable_Obj(sender.Checked, HTTP_User_Name, HTTP_Password, lbHTTP_User_Name, lbHTTP_Password)
            Case "Require_HTTP_Admin_Authorization"
                enable_disable_Obj(sender.Checked, HTTP_Admin_User_Name, HTTP_Admin_Password, lbHTTP_Admin_User_Name, lbHTTP_Admin_Password)
            Case "Web_Server_Command_Page"
                ' This branch does not pass the tick state. checkAdminWebObjs reads whatever it
                ' needs itself.
                checkAdminWebObjs()
            Case "chkCalibration1"
                ' Reads chkCalibration1 directly instead of sender. The two are the same control,
                ' because the Case matched on its name.
                enable_disable_Obj(chkCalibration1.Checked, I0Mod, I0SN, I0Ch, I1lb, I1Mod, I1SN, I2lb, I2Mod, I2SN, I3lb, I3Mod, I3SN, I4lb, I4Mod, I4SN, I5lb, I5Mod, I5SN, I6lb, I6Mod, I6SN, I7lb, I7Mod, I7SN, I8lb, I8Mod, I8SN)
            Case "Enable_Data_Backup"
                enable_disable_Obj(sender.checked, Data_Backup_to, lbData_Backup_to)
                If sender.checked Then
                    ' Enabling backup moves a destination left at index 0 to index 2. Any other
                    ' choice the user already made is kept.
                    If Data_Backup_to.SelectedIndex = 0 Then Data_Backup_to.SelectedIndex = 2
                End If
            Case "Enable_DIG1_Events"
                enable_disable_Obj(sender.checked, DIG1_Normal_State, lbDIG1_Normal_State)
            Case "Enable_NTP" 'TAG0198
                ' NTP and SNTP each have their own server field, interval field and labels.
                enable_disable_Obj(sender.Checked, NTP_Server, NTP_Update_Interval_In_Hours, lbNTP_Server, lbNTP_Update_Interval_In_Hours, Label91)
            Case "Enable_SNTP" 'TAG0199
                enable_disable_Obj(sender.Checked, SNTP_Server, SNTP_Update_Interval_In_Hours, lbSNTP_Server, lbSNTP_Update_Interval_In_Hours, Label92)

            Case "SNMPD_Polling"
                ' Polling and traps share one checker, which can then weigh both boxes together.
                checkSNMPObjs()
            Case "SNMPD_Traps"
                checkSNMPObjs()
            Case "Mains_Signaling_Events"
                ' All four Mains Signaling inputs, their labels and three extra labels follow the
                ' tick together.
                enable_disable_Obj(sender.Checked, Mains_Signaling_Channel, Mains_Signaling_Threshold_In_Volts, Mains_Signaling_Recording_Period_In_Seconds, Mains_Signaling_Harmonic_In_Hz,
                                    lbMains_Signaling_Channel, lbMains_Signaling_Threshold_In_Volts, lbMains_Signaling_Recording_Period_In_Seconds, lbMains_Signaling_Harmonic_In_Hz,
                                    Label87, Label89, Label90)
            Case "Enable_Event_Summary_Email"
                enable_disable_Obj(sender.Checked, Event_Summary_Email_To_1, Event_Summary_Email_To_2, Event_Summary_Email_To_3, Event_Summary_Email_CC_1, Event_Summary_Email_CC_2, Event_Summary_Email_CC_3, Event_Summary_Email_BCC_1, Event_Summary_Email_BCC_2, Event_Summary_Email_BCC_3,
                                                   lbEvent_Summary_Email_To_1, lbEvent_Summary_Email_To_2, lbEvent_Summary_Email_To_3, lbEvent_Summary_Email_CC_1, lbEvent_Summary_Email_CC_2, lbEvent_Summary_Email_CC_3, lbEvent_Summary_Email_BCC_1, lbEvent_Summary_Email_BCC_2, lbEvent_Summary_Email_BCC_3)
                If sender.checked Then
                    ' On tick, the email fields are checked again through verifyEmailBlanks.
                    ' emails(27) is passed along with the four index numbers.
                    verifyEmailBlanks(27, 29, 30, 35, emails(27))
                Else
                    ' On untick, only the first To field gets its ErrorProvider1 entry set, with
                    ' an empty message.
                    setErrorProvider(ErrorProvider1, Event_Summary_Email_To_1, "", ErrorIconAlignment.MiddleRight)
                End If
            Case "Enable_DC_Rejection"
                ' Only a tick counts, and only when NorreLorMode is 2. Unticking leaves rdNorreLorVFD as
                ' it is.
                If sender.checked And NorreLorMode = 2 Then
                    ' Only writes Checked when it would change. This branch never unticks
                    ' rdNorreLorVFD.
                    If rdNorreLorVFD.Checked = False Then
                        rdNorreLorVFD.Checked = True
                    End If
                End If
            Case "Dual_Voltage_Mode"
                Dim elements() As CheckBox = {AN1_E_Dip_Events, AN1_E_Swell_Events, AN2_E_Dip_Events, AN2_E_Swell_Events, AN3_E_Dip_Events, AN3_E_Swell_Events, AN4_E_Dip_Events, AN4_E_Swell_Events}
                Dim elementThr() As TextBox = {AN1_E_Dip_Threshold_In_Volts, AN1_E_Swell_Threshold_In_Volts, AN1_E_Event_Hysteresis_In_Volts, AN2_E_Dip_Threshold_In_Volts, AN2_E_Swell_Threshold_In_Volts, AN2_E_Event_Hysteresis_In_Volts, AN3_E_Dip_Threshold_In_Volts, AN3_E_Swell_Threshold_In_Volts, AN3_E_Event_Hysteresis_In_Volts, AN4_E_Dip_Threshold_In_Volts, AN4_E_Swell_Threshold_In_Volts, AN4_E_Event_Hysteresis_In_Volts}
                ' The second-voltage relay triggers and their labels follow the tick. So does
                ' Dual_Power_Mode, so dual power can only be chosen while dual voltage is on.
                enable_disable_Obj(Dual_Voltage_Mode.Checked, Trigger_Relay_On_Voltage_2_L1_Dip, Trigger_Relay_On_Voltage_2_L1_Swell, Trigger_Relay_On_Voltage_2_L2_Dip, Trigger_Relay_On_Voltage_2_L2_Swell, Trigger_Relay_On_Voltage_2_L3_Dip, Trigger_Relay_On_Voltage_2_L3_Swell, lbTrigger_Relay_On_Voltage_2_L1_Dip, lbTrigger_Relay_On_Voltage_2_L1_Swell, lbTrigger_Relay_On_Voltage_2_L2_Dip, lbTrigger_Relay_On_Voltage_2_L2_Swell, lbTrigger_Relay_On_Voltage_2_L3_Dip, lbTrigger_Relay_On_Voltage_2_L3_Swell, Dual_Power_Mode)
                ' Inverted: current harmonics settings are available only when dual voltage is
                ' off.
                gbCurrentHarm.Enabled = Not Dual_Voltage_Mode.Checked
                ' Besides being enabled, the same relay triggers are shown or hidden. lbDual and
                ' the harmonic warning label are shown or hidden along with them.
                visible_invisible_Obj(Dual_Voltage_Mode.Checked, lbDual, Trigger_Relay_On_Voltage_2_L1_Dip, Trigger_Relay_On_Voltage_2_L1_Swell, Trigger_Relay_On_Voltage_2_L2_Dip, Trigger_Relay_On_Voltage_2_L2_Swell, Trigger_Relay_On_Voltage_2_L3_Dip, Trigger_Relay_On_Voltage_2_L3_Swell, lbTrigger_Relay_On_Voltage_2_L1_Dip, lbTrigger_Relay_On_Voltage_2_L1_Swell, lbTrigger_Relay_On_Voltage_2_L2_Dip, lbTrigger_Relay_On_Voltage_2_L2_Swell, lbTrigger_Relay_On_Voltage_2_L3_Dip, lbTrigger_Relay_On_Voltage_2_L3_Swell, lbHarmonicDualWarning)

                'PCB07 layer
                'now set changes on form
                If Not openSetup Then
                    ' Outside openSetup, every I*L* and I*I* association box for circuits 1 to 14
                    ' is first made visible.
                    visible_invisible_Obj(True, I1L1, I1L2, I1L3, I2L1, I2L2, I2L3, I3L1, I3L2, I3L3, I4L1, I4L2, I4L3, I5L1, I5L2, I5L3)
                    visible_invisible_Obj(True, I6L1, I6L2, I6L3, I7L1, I7L2, I7L3, I8L1, I8L2, I8L3)

                    visible_invisible_Obj(True, I9L1, I9L2, I9L3, I10L1, I10L2, I10L3, I11L1, I11L2, I11L3)
                    visible_invisible_Obj(True, I12L1, I12L2, I12L3, I13L1, I13L2, I13L3, I14L1, I14L2, I14L3)

                    visible_invisible_Obj(True, I1I1, I1I2, I1I3, I2I1, I2I2, I2I3, I3I1, I3I2, I3I3, I4I1, I4I2, I4I3, I5I1, I5I2, I5I3)
                    visible_invisible_Obj(True, I6I1, I6I2, I6I3, I7I1, I7I2, I7I3, I8I1, I8I2, I8I3)
                    visible_invisible_Obj(True, I9I1, I9I2, I9I3, I10I1, I10I2, I10I3, I11I1, I11I2, I11I3)
                    visible_invisible_Obj(True, I12I1, I12I2, I12I3, I13I1, I13I2, I13I3, I14I1, I14I2, I14I3)
                    ' Buttons_CheckedChanged is then replayed for the three 3-phase group boxes,
                    ' each as sender with Nothing for the event args. Those handlers run after the
                    ' blanket show, not before it.
                    Buttons_CheckedChanged(Enable_3Phase_Group_on_6_7_8, Nothing)
                    Buttons_CheckedChanged(Enable_3Phase_Group_on_9_10_11, Nothing)
                    Buttons_CheckedChanged(Enable_3Phase_Group_on_12_13_14, Nothing)
                End If
                ' Ticked: the phase labels switch to L1/L2/L3 and primed L1'/L2'/L3'.
                If sender.Checked Then
                    Label81.Text = "L1" : Label86.Text = "L2" : Label88.Text = "L3"
                    Label233.Text = "L1'" : Label232.Text = "L2'" : Label231.Text = "L3'"
                    ' Order matters here. DVRange copies Current_Range before Current_Range is
                    ' forced to 2; copying afterwards would always give 2. Example: Current_Range
                    ' at 1 leaves DVRange, DV1Range and DV2Range at 1, and Current_Range then
                    ' becomes 2.
                    DVRange.SelectedIndex = Current_Range.SelectedIndex
                    Current_Range.SelectedIndex = 2
                    Secondary_Current_Range.SelectedIndex = 2
                    ' A saved range of index 2 means the per-circuit ranges are copied: DV1Range
                    ' from I1 and DV2Range from I4. Any other index is copied to both.
                    If DVRange.SelectedIndex = 2 Then
                        DV1Range.SelectedIndex = Current_I1_Range.SelectedIndex
                        DV2Range.SelectedIndex = Current_I4_Range.SelectedIndex
                    Else
                        DV1Range.SelectedIndex = DVRange.SelectedIndex
                        DV2Range.SelectedIndex = DV1Range.SelectedIndex
                    End If
                    DVRatio.Text = Current_Transformer_Ratio.Text
                    DVNRatio.Text = Neutral_Current_Transformer_Ratio.Text
                    ' Keeps the channel and ratio texts in the Static obj array.
                    obj(0) = Record_Current_I1_I2_I3_Channel.Text : obj(1) = Current_Transformer_Ratio.Text

                    ' Replays the cabling handler with Nothing for both arguments so it
                    ' re-evaluates for dual voltage mode.
                    Voltage_2_Cabling_Configuration_SelectedIndexChanged(Nothing, Nothing)
                    If openSetup Then
                        ' While openSetup is True, DVmin and DVmax are derived as percentages of
                        ' the second nominal voltage. Example: min 228 and nominal 240 give
                        ' 100*228/240 = 95, and max 252 gives 105. A nominal voltage that converts
                        ' to zero makes the Decimal division throw DivideByZeroException.
                        If Min_Current_of_Interest_in_Amps.Text <> "" Then DVmin.Text = 100 * CDec(changeDecimalPoint(Min_Current_of_Interest_in_Amps.Text, decpoint)) / CDec(changeDecimalPoint(Voltage_2_Nominal_Voltage.Text, decpoint))
                        ' An AUTO or empty max leaves DVmax untouched.
                        If Max_Current_of_Interest_in_Amps.Text <> "" AndAlso Max_Current_of_Interest_in_Amps.Text <> "AUTO" Then DVmax.Text = 100 * CDec(changeDecimalPoint(Max_Current_of_Interest_in_Amps.Text, decpoint)) / CDec(changeDecimalPoint(Voltage_2_Nominal_Voltage.Text, decpoint))
                    Else
                        ' Outside openSetup, fixed 95 and 105 are used, still only when the amp
                        ' fields are filled in and max is not AUTO.
                        If Min_Current_of_Interest_in_Amps.Text <> "" Then DVmin.Text = "95"
                        If Max_Current_of_Interest_in_Amps.Text <> "" AndAlso Max_Current_of_Interest_in_Amps.Text <> "AUTO" Then DVmax.Text = "105"
                    End If
                    ' Replays the attenuator handler after the ranges and limits are set.
                    Attenuator_Model_DualVoltageMode_SelectedIndexChanged(Nothing, Nothing)
                    If Not openSetup Then
                        ' Outside openSetup, VAT2a and VAT2b are unticked.
                        If chkVAT2a.Checked = True Then chkVAT2a.Checked = False
                        If chkVAT2b.Checked = True Then chkVAT2b.Checked = False
                    End If

                    'dual voltage labels
                    disableFirstCircuit()
                    ' Relabels the first two 3-phase load names for dual voltage.
                    dualVoltageLabel(Voltage_Mains_Label, Name_of_3Phase_Load_on_6_7_8)
                    dualVoltageLabel(Voltage_2_Label, Name_of_3Phase_Load_on_9_10_11)

                    ' Places and shows the dual power panel.
                    pnDualPower1.Location = New System.Drawing.Point(249, 16)
                    pnDualPower1.Visible = True
                    Dim k As Integer
                    ' Narrows only entries 0 to 7 to 107 pixels. Entries 8 and up keep their
                    ' width, while the untick branch widens every entry.
                    For k = 0 To 7
                        current_voltage_assoc(k).Size = New Point(107, 22)
                    Next
                    ' Hides the first three single-phase name fields.
                    For k = 0 To 2 'single ph
                        singlePhNames(k).Visible = False
                    Next
                    lbSource1.Visible = True
                    lbSource2.Visible = True
                Else
                    'dual voltage labels
                    If Not openSetup Then
                        ' Outside openSetup, the labels return to their line-to-neutral and
                        ' line-to-line texts.
                        Label81.Text = "L1-N" : Label86.Text = "L2-N" : Label88.Text = "L3-N"
                        Label233.Text = "L1-L2" : Label232.Text = "L2-L3" : Label231.Text = "L3-L1"

                        ' Dual power cannot stay on without dual voltage.
                        Dual_Power_Mode.Checked = False 'force dual power to be unchecked
                    End If
                    ' The explicit call after setting index 0 makes the attenuator handler run
                    ' even when the index was already 0. A ComboBox raises SelectedIndexChanged
                    ' only on a change.
                    Attenuator_Model_DualVoltageMode.SelectedIndex = 0
                    Attenuator_Model_DualVoltageMode_SelectedIndexChanged(Nothing, Nothing)
                    ' If none of single-phase groups 1 to 5 is ticked, 3-phase group 1_2_3 is
                    ' ticked. Circuits 1 to 3 are never left without a group.
                    If Enable_1Phase_Group_1.Checked = False AndAlso Enable_1Phase_Group_2.Checked = False AndAlso Enable_1Phase_Group_3.Checked = False AndAlso Enable_1Phase_Group_4.Checked = False AndAlso Enable_1Phase_Group_5.Checked = False Then
                        Enable_3Phase_Group_on_1_2_3.Checked = True
                    End If

                    ' Undoes the tick branch: hides the panel, widens all association panels to
                    ' 253 and hides the source labels.
                    pnDualPower1.Visible = False
                    Dim j As Integer
                    For j = 0 To UBound(current_voltage_assoc)
                        current_voltage_assoc(j).Size = New Point(253, 22)
                    Next
                    lbSource1.Visible = False
                    lbSource2.Visible = False
                End If
                'enable/disable all question except for dual voltage option
                Dim i As Integer
                ' Walks only the direct children of the pgeDStream tab. Every child whose name
                ' lacks Dual_Voltage_Mode and that is not a Button gets the tick state. This runs
                ' after both branches, so it overrides any Enabled state they set on those
                ' children.
                For i = 0 To ConfigTab.TabPages("pgeDStream").Controls.Count - 1
                    If Not ConfigTab.TabPages("pgeDStream").Controls(i).Name.Contains("Dual_Voltage_Mode") And TypeOf (ConfigTab.TabPages("pgeDStream").Controls(i)) IsNot Button Then
                        ConfigTab.TabPages("pgeDStream").Controls(i).Enabled = Dual_Voltage_Mode.Checked
                    End If
                Next i
                ' DVRange ends disabled in both branches, whatever the loop set.
                DVRange.Enabled = False
            Case "Enable_Modbus"
                ' The Modbus address, port, start register and byte order follow the tick,
                ' together with their labels.
                enable_disable_Obj(sender.Checked, Modbus_Slave_Device_Address, Modbus_TCP_port, Modbus_Register_Start_Address, Modbus_Byte_Order, lbModbus_Slave_Device_Address, lbModbus_TCP_port, lbModbus_Register_Start_Address, lbModbus_Byte_Order)
            Case "Enable_NTP_Server"
                enable_disable_Obj(sender.Checked, NTP_Server_Port, lbNTP_Server_Port)
            Case "SynchrophasorMode"
                ' The synchrophasor recording fields, their labels and the GPS cable length follow
                ' the tick.
                enable_disable_Obj(sender.checked, Binary_File_Recording_Period_In_Minutes, Phasor_Measurement_Group_Delay_In_Microseconds, PMU_Channel_Configuration, Binary_File_Recording_Type, lbBinary_File_Recording_Period_In_Minutes, lb2Binary_File_Recording_Period_In_Minutes, lbPhasor_Measurement_Group_Delay_In_Microseconds, lb2Phasor_Measurement_Group_Delay_In_Microseconds, lbPMU_Channel_Configuration, lbBinary_File_Recording_Type,
                                   Enable_Frequency_And_Power_Recording, lbEnable_Frequency_And_Power_Recording, PMU_GPS_Cable_Length_In_Meters, lbPMU_GPS_Cable_Length_In_Meters, lb2PMU_GPS_Cable_Length_In_Meters)
                ' Filter_Setting is disabled whether the box is ticked or not.
                enable_disable_Obj(False, Filter_Setting, lbFilter_Setting)
            Case "Enable_C37_Datastream"
                enable_disable_Obj(sender.checked, Station_Name, Device_ID_Code, Device_Port, C37_Reporting_Rate_In_Frames_Per_Second, lbStation_Name, lbDevice_ID_Code, lbDevice_Port, lbC37_Reporting_Rate_In_Frames_Per_Second)
            Case "Enable_Data_Transfer_to_Database_Server"
                enable_disable_Obj(sender.checked, Database_Server_IP_address, lbDatabase_Server_IP_address)
            Case "Enable_BACnet" 'TAG0198
                enable_disable_Obj(sender.checked, BACnet_Port, lbBACnet_Port)
            Case "rd14Channels"
                ' Declared at Case scope, so the name i does not clash with the Dual_Voltage_Mode
                ' branch.
                Dim i, j As Integer
                ' Covers the panels from index 8 up. One ticked checkbox in any of them reverts
                ' the choice to rdNorreLor3E and leaves the sub at once. Every child must be a
                ' CheckBox, or the cast throws InvalidCastException.
                For i = 8 To UBound(current_voltage_assoc) 'currents not associated to anything
                    For j = 0 To current_voltage_assoc(i).Controls.Count - 1
                        Dim v As CheckBox = current_voltage_assoc(i).Controls(j)
                        If v.Checked = True Then
                            rdNorreLor3E.Checked = True
                            Exit Sub

                        End If
                    Next j
                Next i
            ' Re-derives group state from names. A 3-phase name is hidden when its group is
            ' unticked; visible names are not re-shown here. enable_3PhGroups and threePhNames
            ' must line up by index.
            Case "Enable_1Phase_Group_1"
                Dim j As Integer
                For j = 0 To UBound(enable_3PhGroups)
                    If enable_3PhGroups(j).Checked = False Then threePhNames(j).Visible = False
                Next
                ' Each single-phase group is ticked exactly when its name is filled in. Example: a
                ' blank singlePhNames(0) unticks Enable_1Phase_Group_1 even if the user just
                ' ticked it. enable_1PhGroups must be at least as long as singlePhNames.
                For j = 0 To UBound(singlePhNames)
                    If singlePhNames(j).Text = "" Then
                        singlePhNames(j).Visible = False
                        enable_1PhGroups(j).Checked = False
                    Else
                        singlePhNames(j).Visible = True
                        enable_1PhGroups(j).Checked = True
                    End If
                Next
            Case "Enable_DNP3"
                ' Every DNP3 setting, its labels and the binary output option follow the tick.
                enable_disable_Obj(sender.checked, DNP3_Port, DNP3_Source_Id, DNP3_Enable_Secure_Authentication, DNP3_Enable_File_Transfer, DNP3_SA_V2_Key,
                                   DNP3_Connection_IP, lbDNP3_Port, lbDNP3_Source_Id, lbDNP3_Enable_Secure_Authentication, lbDNP3_Enable_File_Transfer, lbDNP3_SA_V2_Key, DNP3_Connection_IP, Enable_DNP3_Binary_Output, lbEnable_DNP3_Binary_Output, PictureBox133)
                ' Unticking DNP3 also clears the binary output option, so it cannot stay on while
                ' disabled.
                If sender.checked = False Then Enable_DNP3_Binary_Output.Checked = False

            Case "Dual_Power_Mode" 'PCB07 layer

                ' The L association boxes for circuits 9 to 11, hidden while dual power is on.
                Dim _singlePhNames() As CheckBox = {I9L1, I9L2, I9L3, I10L1, I10L2, I10L3, I11L1, I11L2, I11L3}
                ' The diagonal I9I1, I10I2 and I11I3 boxes, which dual power ticks.
                Dim _currentOnly() As CheckBox = {I9I1, I10I2, I11I3}
                ' Ticking frees circuits 1 to 3. Group 1_2_3 is unticked and every box in the I1,
                ' I2 and I3 association panels is cleared. Each child of those panels must be a
                ' CheckBox, or the cast throws.
                If sender.Checked Then
                    'when enabing
                    Enable_3Phase_Group_on_1_2_3.Checked = False
                    For cnt As Integer = 0 To Current_I1_associated_to_Voltage.Controls.Count - 1
                        Dim chk2 As CheckBox = Current_I1_associated_to_Voltage.Controls.Item(cnt)
                        chk2.Checked = False
                    Next
                    For cnt As Integer = 0 To Current_I2_associated_to_Voltage.Controls.Count - 1
                        Dim chk2 As CheckBox = Current_I2_associated_to_Voltage.Controls.Item(cnt)
                        chk2.Checked = False
                    Next
                    For cnt As Integer = 0 To Current_I3_associated_to_Voltage.Controls.Count - 1
                        Dim chk2 As CheckBox = Current_I3_associated_to_Voltage.Controls.Item(cnt)
                        chk2.Checked = False
                    Next
                    ' Dual power uses the 3-phase groups on 6_7_8 and 9_10_11.
                    Enable_3Phase_Group_on_6_7_8.Checked = True
                    Enable_3Phase_Group_on_9_10_11.Checked = True
                    ' Recording for I1 to I3 goes to index 2, and I6 to I11 go to index 0.
                    Record_Current_I1_I2_I3_Channel.SelectedIndex = 2
                    Record_Current_I6_Channel.SelectedIndex = 0
                    Record_Current_I7_Channel.SelectedIndex = 0
                    Record_Current_I8_Channel.SelectedIndex = 0
                    Record_Current_I9_Channel.SelectedIndex = 0
                    Record_Current_I10_Channel.SelectedIndex = 0
                    Record_Current_I11_Channel.SelectedIndex = 0
                    ' With cabling index 2, circuits 9 to 11 become single-phase group 9 alone in
                    ' place of the 3-phase group.
                    If Voltage_2_Cabling_Configuration.SelectedIndex = 2 Then '1-Phase L-N L-L
                        Enable_3Phase_Group_on_9_10_11.Checked = False
                        Enable_1Phase_Group_9.Checked = True
                        Enable_1Phase_Group_10.Checked = False
                        Enable_1Phase_Group_11.Checked = False
                    Else
                        Enable_3Phase_Group_on_9_10_11.Checked = True
                    End If
                    ' Dual power fixes the names of both 3-phase loads, so they are not editable.
                    enable_disable_Obj(False, Name_of_3Phase_Load_on_6_7_8, Name_of_3Phase_Load_on_9_10_11)

                    For key As Integer = 0 To UBound(_singlePhNames)
                        _singlePhNames(key).Visible = False
                    Next
                    ' These three are ticked on every enable. The untick branch does not clear
                    ' them, nor restore the groups or channel selections.
                    For key As Integer = 0 To UBound(_currentOnly)
                        _currentOnly(key).Checked = True
                    Next
                    pnDualPower2.Location = New System.Drawing.Point(345, 166)
                    pnDualPower2.Visible = True
                    pnDualPower3.Location = New System.Drawing.Point(216, 24)
                    pnDualPower3.Visible = True

                    ' Dual power widens every association panel to 253 pixels. Unticking narrows
                    ' them all to 107.
                    For key As Integer = 0 To UBound(current_voltage_assoc)
                        current_voltage_assoc(key).Size = New Point(253, 22)
                    Next
                Else

                    ' Unticking makes the load names editable again, hides both panels and shows
                    ' the L boxes for circuits 9 to 11 again.
                    enable_disable_Obj(True, Name_of_3Phase_Load_on_6_7_8, Name_of_3Phase_Load_on_9_10_11)
                    pnDualPower2.Visible = False
                    pnDualPower3.Visible = False
                    For key As Integer = 0 To UBound(_singlePhNames)
                        _singlePhNames(key).Visible = True
                    Next
                    For key As Integer = 0 To UBound(current_voltage_assoc)
                        current_voltage_assoc(key).Size = New Point(107, 22)
                    Next
                End If
            ' One branch serves all four attenuator boxes. Ticked boxes never re-enable anything.
            Case "chkATT12", "chkATT2a", "chkATT34", "chkATT2b"
                If sender.checked Then
                    Dim CHK(3) As CheckBox
                    CHK = {chkATT12, chkATT2a, chkATT34, chkATT2b}
                    ' The Case guarantees sender is one of these four, so idx is 0 to 3. partnerIndex
                    ' gives the partner: ticking chkATT34 (idx 2) disables the range and ratio of
                    ' entries 2 and 3, since partnerIndex(2) is 3. Unticking re-enables nothing here.
                    Dim idx As Integer = Array.FindIndex(CHK, Function(x) x Is sender)
                    ' Example: chkATT2a is idx 1 and its partner is 0, so the AN2 and AN1 range
                    ' boxes and ratios are disabled.
                    anRangeBoxes(idx).Enabled = False
                    anRangeBoxes(partnerIndex(idx)).Enabled = False
                    chRatio(idx).Enabled = False
                    chRatio(partnerIndex(idx)).Enabled = False
                End If
            Case "Record_Current_TDD"
                ' The distortion setting and its picture follow the TDD tick.
                enable_disable_Obj(Record_Current_TDD.Checked, Current_Harmonics_Distortion, lbCurrent_Harmonics_Distortion, PictureBox42)
            Case "Enable_Display_Passcode"
                enable_disable_Obj(Enable_Display_Passcode.Checked, Display_Passcode, lbDisplay_Passcode)
            ' The AN8 group boxes, eight settings and eight event groups, follow this box.
            Case "Enable_AN8DASHi_Module"
                If sender.checked = True Then
                    ' The prompt appears only while isAN8Enable is False.
                    If isAN8Enable = False Then
                        Dim dlgResult As DialogResult = MessageBox.Show("Are you sure you want to enable this option?" & vbCrLf & "This requires an AN8 extension module to be plugged-in to your NorreLor3.", "AN8 - Extension option", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        ' Yes enables all sixteen group boxes. No unticks the sender.
                        If dlgResult = DialogResult.Yes Then enable_disable_Obj(True, gbAN8_1, gbAN8_2, gbAN8_3, gbAN8_4, gbAN8_5, gbAN8_6, gbAN8_7, gbAN8_8, gbAN8_1Ev, gbAN8_2Ev, gbAN8_3Ev, gbAN8_4Ev, gbAN8_5Ev, gbAN8_6Ev, gbAN8_7Ev, gbAN8_8Ev) Else sender.checked = False
                        ' Set after the prompt whatever the answer, so every later tick enables
                        ' the boxes without asking.
                        isAN8Enable = True
                    Else
                        enable_disable_Obj(True, gbAN8_1, gbAN8_2, gbAN8_3, gbAN8_4, gbAN8_5, gbAN8_6, gbAN8_7, gbAN8_8, gbAN8_1Ev, gbAN8_2Ev, gbAN8_3Ev, gbAN8_4Ev, gbAN8_5Ev, gbAN8_6Ev, gbAN8_7Ev, gbAN8_8Ev)
                    End If
                Else
                    enable_disable_Obj(False, gbAN8_1, gbAN8_2, gbAN8_3, gbAN8_4, gbAN8_5, gbAN8_6, gbAN8_7, gbAN8_8, gbAN8_1Ev, gbAN8_2Ev, gbAN8_3Ev, gbAN8_4Ev, gbAN8_5Ev, gbAN8_6Ev, gbAN8_7Ev, gbAN8_8Ev)
                End If
            Case "Enable_AN8DASH1_Recording"
                ' Each AN8 channel's mode, name, unit and Events box follow its Recording tick.
                ' The same pattern repeats for channels 2 to 8.
                enable_disable_Obj(sender.Checked, AN8DASH1_Mode, AN8DASH1_Channel_Name, AN8DASH1_Channel_Unit, lbAN8DASH1_Mode, lbAN8DASH1_Channel_Name, lbAN8DASH1_Channel_Unit, Enable_AN8DASH1_Events, lbEnable_AN8DASH1_Events, lbDipAN8_1, Label320, Label321)
                ' Unticking recording also clears the Events box, so events cannot stay on for a
                ' channel that is not recorded.
                If sender.checked = False Then Enable_AN8DASH1_Events.Checked = False
            Case "Enable_AN8DASH2_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH2_Mode, AN8DASH2_Channel_Name, AN8DASH2_Channel_Unit, lbAN8DASH2_Mode, lbAN8DASH2_Channel_Name, lbAN8DASH2_Channel_Unit, Enable_AN8DASH2_Events, lbEnable_AN8DASH2_Events, lbDipAN8_2, Label322, Label323)
                If sender.checked = False Then Enable_AN8DASH2_Events.Checked = False
            Case "Enable_AN8DASH3_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH3_Mode, AN8DASH3_Channel_Name, AN8DASH3_Channel_Unit, lbAN8DASH3_Mode, lbAN8DASH3_Channel_Name, lbAN8DASH3_Channel_Unit, Enable_AN8DASH3_Events, lbEnable_AN8DASH3_Events, lbDipAN8_3, Label325, Label326)
                If sender.checked = False Then Enable_AN8DASH3_Events.Checked = False
            Case "Enable_AN8DASH4_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH4_Mode, AN8DASH4_Channel_Name, AN8DASH4_Channel_Unit, lbAN8DASH4_Mode, lbAN8DASH4_Channel_Name, lbAN8DASH4_Channel_Unit, Enable_AN8DASH4_Events, lbEnable_AN8DASH4_Events, lbDipAN8_4, Label328, Label329)
                If sender.checked = False Then Enable_AN8DASH4_Events.Checked = False
            Case "Enable_AN8DASH5_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH5_Mode, AN8DASH5_Channel_Name, AN8DASH5_Channel_Unit, lbAN8DASH5_Mode, lbAN8DASH5_Channel_Name, lbAN8DASH5_Channel_Unit, Enable_AN8DASH5_Events, lbEnable_AN8DASH5_Events, lbDipAN8_5, Label332, Label333)
                If sender.checked = False Then Enable_AN8DASH5_Events.Checked = False
            Case "Enable_AN8DASH6_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH6_Mode, AN8DASH6_Channel_Name, AN8DASH6_Channel_Unit, lbAN8DASH6_Mode, lbAN8DASH6_Channel_Name, lbAN8DASH6_Channel_Unit, Enable_AN8DASH6_Events, lbEnable_AN8DASH6_Events, lbDipAN8_6, Label335, Label336)
                If sender.checked = False Then Enable_AN8DASH6_Events.Checked = False
            Case "Enable_AN8DASH7_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH7_Mode, AN8DASH7_Channel_Name, AN8DASH7_Channel_Unit, lbAN8DASH7_Mode, lbAN8DASH7_Channel_Name, lbAN8DASH7_Channel_Unit, Enable_AN8DASH7_Events, lbEnable_AN8DASH7_Events, lbDipAN8_7, Label339, Label340)
                If sender.checked = False Then Enable_AN8DASH7_Events.Checked = False
            Case "Enable_AN8DASH8_Recording"
                enable_disable_Obj(sender.Checked, AN8DASH8_Mode, AN8DASH8_Channel_Name, AN8DASH8_Channel_Unit, lbAN8DASH8_Mode, lbAN8DASH8_Channel_Name, lbAN8DASH8_Channel_Unit, Enable_AN8DASH8_Events, lbEnable_AN8DASH8_Events, lbDipAN8_8, Label344, Label345)
                If sender.checked = False Then Enable_AN8DASH8_Events.Checked = False
            Case "rdNorreLorVFD"
                ' This is inverted: ticking rdNorreLorVFD disables these fields and unticking enables
                ' them.
                enable_disable_Obj(Not sender.Checked, IP_Address_Method, Current_I6_Transformer_Ratio, Current_I7_Transformer_Ratio, Current_I8_Transformer_Ratio, Current_I9_Transformer_Ratio, Current_I10_Transformer_Ratio, Current_I11_Transformer_Ratio, Current_I12_Transformer_Ratio, Current_I13_Transformer_Ratio, Current_I14_Transformer_Ratio,
                                   AN1_E_Channel_Name, AN2_E_Channel_Name, AN3_E_Channel_Name, AN1_E_Channel_Ratio, AN2_E_Channel_Ratio, AN3_E_Channel_Ratio)

            Case "Enable_AN8DASH1_Events"
                ' Dip and swell thresholds and hysteresis follow each Events box. The same pattern
                ' repeats for channels 2 to 8.
                enable_disable_Obj(sender.Checked, AN8DASH1_Dip_Threshold, AN8DASH1_Swell_Threshold, AN8DASH1_Event_Hysteresis, lbAN8DASH1_Dip_Threshold, lbAN8DASH1_Swell_Threshold, lbAN8DASH1_Event_Hysteresis)
            Case "Enable_AN8DASH2_Events"
                enable_disable_Obj(sender.Checked, AN8DASH2_Dip_Threshold, AN8DASH2_Swell_Threshold, AN8DASH2_Event_Hysteresis, lbAN8DASH2_Dip_Threshold, lbAN8DASH2_Swell_Threshold, lbAN8DASH2_Event_Hysteresis)
            Case "Enable_AN8DASH3_Events"
                enable_disable_Obj(sender.Checked, AN8DASH3_Dip_Threshold, AN8DASH3_Swell_Threshold, AN8DASH3_Event_Hysteresis, lbAN8DASH3_Dip_Threshold, lbAN8DASH3_Swell_Threshold, lbAN8DASH3_Event_Hysteresis)
            Case "Enable_AN8DASH4_Events"
                enable_disable_Obj(sender.Checked, AN8DASH4_Dip_Threshold, AN8DASH4_Swell_Threshold, AN8DASH4_Event_Hysteresis, lbAN8DASH4_Dip_Threshold, lbAN8DASH4_Swell_Threshold, lbAN8DASH4_Event_Hysteresis)
            Case "Enable_AN8DASH5_Events"
                enable_disable_Obj(sender.Checked, AN8DASH5_Dip_Threshold, AN8DASH5_Swell_Threshold, AN8DASH5_Event_Hysteresis, lbAN8DASH5_Dip_Threshold, lbAN8DASH5_Swell_Threshold, lbAN8DASH5_Event_Hysteresis)
            Case "Enable_AN8DASH6_Events"
                enable_disable_Obj(sender.Checked, AN8DASH6_Dip_Threshold, AN8DASH6_Swell_Threshold, AN8DASH6_Event_Hysteresis, lbAN8DASH6_Dip_Threshold, lbAN8DASH6_Swell_Threshold, lbAN8DASH6_Event_Hysteresis)
            Case "Enable_AN8DASH7_Events"
                enable_disable_Obj(sender.Checked, AN8DASH7_Dip_Threshold, AN8DASH7_Swell_Threshold, AN8DASH7_Event_Hysteresis, lbAN8DASH7_Dip_Threshold, lbAN8DASH7_Swell_Threshold, lbAN8DASH7_Event_Hysteresis)
            Case "Enable_AN8DASH8_Events"
                enable_disable_Obj(sender.Checked, AN8DASH8_Dip_Threshold, AN8DASH8_Swell_Threshold, AN8DASH8_Event_Hysteresis, lbAN8DASH8_Dip_Threshold, lbAN8DASH8_Swell_Threshold, lbAN8DASH8_Event_Hysteresis)

            Case "IoT_Method"
                ' The branch order matters. MQTT with Enable_GE_IOT_Relay ticked must be tested
                ' before plain MQTT, or it would fall into the MQTT branch. A selection matching
                ' no branch changes nothing.
                If sender.selectedItem = "OFF" Then
                    showIOTTags(0)
                ElseIf sender.selectedItem = "MQTT" AndAlso Enable_GE_IOT_Relay.Checked OrElse sender.selectedItem.contains("IoT Relay") Then
                    ' AndAlso binds tighter than OrElse, so this branch takes either MQTT with the
                    ' relay ticked or any item containing IoT Relay.
                    showIOTTags(3)
                    ' only GE_IOT_Relay has DIG1-3, ANx_x, INxCx
                ElseIf sender.selectedItem = "MQTT" OrElse sender.selectedItem = "QubeScan" Then
                    showIOTTags(MQTT)
                    ' only MQTT has this option
                ElseIf sender.selectedItem = "HTTP" OrElse sender.selectedItem.contains("Datalake") Then
                    showIOTTags(HTTP)
                    '  don Not allow HTTP or Datalake To have DIG1-3 checkboxes
                End If
            ' The twelve current event boxes share this branch through three parallel arrays.
            ' aCurrEvns, aGBox and aRecChannel must stay in the same order.
            Case "Phase_Current_Events", "Neutral_Current_Events", "Earth_Current_Events", "Current_I6_Events", "Current_I7_Events", "Current_I8_Events", "Current_I9_Events", "Current_I10_Events", "Current_I11_Events", "Current_I12_Events", "Current_I13_Events", "Current_I14_Events" 'TAG0224
                Dim aCurrEvns() As CheckBox = {Phase_Current_Events, Neutral_Current_Events, Earth_Current_Events, Current_I6_Events, Current_I7_Events, Current_I8_Events, Current_I9_Events, Current_I10_Events, Current_I11_Events, Current_I12_Events, Current_I13_Events, Current_I14_Events}
                Dim aGBox() As GroupBox = {GroupBox53, GroupBox54, GroupBox55, GroupBox56, GroupBox58, GroupBox57, GroupBox7, GroupBox11, GroupBox9, GroupBox5, GroupBox10, GroupBox6}
                ' sender is always one of the twelve, because the Case matched its name. So idx is
                ' 0 to 11.
                Dim idx As Integer = Array.IndexOf(aCurrEvns, sender)
                Dim aRecChannel() As ComboBox = {Record_Current_I1_I2_I3_Channel, Record_Current_I4_Channel, Record_Current_I5_Channel, Record_Current_I6_Channel, Record_Current_I7_Channel, Record_Current_I8_Channel, Record_Current_I9_Channel, Record_Current_I10_Channel, Record_Current_I11_Channel, Record_Current_I12_Channel, Record_Current_I13_Channel, Record_Current_I14_Channel}
                For uu As Integer = 0 To aGBox(idx).Controls.Count - 1
                    ' Every other control in the matching group box follows the tick.
                    If aGBox(idx).Controls.Item(uu).Name <> sender.name Then
                        aGBox(idx).Controls.Item(uu).Enabled = sender.checked
                        ' From idx 3 (I6) upward, ticking also sets that circuit's recording to
                        ' ON. Phase, neutral and earth leave their channel alone. Example:
                        ' Current_I9_Events is idx 6, so GroupBox7 and Record_Current_I9_Channel
                        ' are used.
                        If sender.checked AndAlso idx >= 3 Then aRecChannel(idx).SelectedItem = "ON"  'TAG0014
                    End If
                Next
                ' Each threshold follows its own Over, Under or Inrush box.
                For Each box As Control In aGBox(idx).Controls
                    ' Runs after the enable pass, so each threshold handler is called with the
                    ' group's Enabled states already updated. Like is case-sensitive under the
                    ' default Option Compare Binary.
                    If box.Name Like "Over_*" OrElse box.Name Like "Under_*" OrElse box.Name Like "Inrush_*" Then currentEventThresholds(box, EventArgs.Empty)
                Next

            Case "Enable_FTP_Push"
                ' The FTP push server, user name, password and their labels follow the tick.
                enable_disable_Obj(sender.Checked, FTP_Push_Server, FTP_Push_User_Name, FTP_Push_Password, lbFTP_Push_Server, lbFTP_Push_User_Name, lbFTP_Push_Password)

            ' Any other sender name falls through here and changes nothing.
            Case Else

        End Select
    End Sub

End Class
