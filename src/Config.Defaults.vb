' Resets each settings area of the Config form to fixed default values, with one private Sub per
' area: the RM8_P1 rows, event snapshots, voltage events, dual voltage, two banks of current
' channels, analog and digital inputs, temperature probes, acceleration probes, trends, harmonics
' and mains signaling. The methods only write to controls and return nothing. Six of them set the
' shared openSetup field to True before their writes and back to False at the end. Two defaults
' depend on form state, so that state must be set before the call: DefTrend copies
' rdNorreLor3LV.Checked and DefHarm branches on NorreLorMode. Decimal-valued defaults pass through
' Functions.changeDecimalPoint with decpoint, while whole numbers are written as plain strings.
Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the triggering source, the averaging settings, reclose, and rows R01 to R08. Every
    ''' row uses the same six-field pattern: first parameter, blank threshold and hysteresis, first
    ''' trigger condition, latching off and first normal state. Unlike most methods here, it does
    ''' not touch openSetup.
    ''' </summary>
    Private Sub DefRelayExt()
        ' Setting SelectedIndex to 0 selects the first list item, so each of these combo boxes
        ' must hold at least one item, or WinForms throws ArgumentOutOfRangeException.
        Loads_Triggering_Source.SelectedIndex = 0
        RM8_Averaging_Period_Option.SelectedIndex = 0
        ' A NumericUpDown throws ArgumentOutOfRangeException when Value falls outside its
        ' Minimum..Maximum range, so 1 must lie within this control's range.
        RM8_Averaging_Period_in_Seconds.Value = 1
        Enable_RM8_Reclose.Checked = True
        RM8_P1_R01_Parameter.SelectedIndex = 0
        ' Each row's threshold and hysteresis get empty text rather than a number, so these boxes
        ' start blank after a reset.
        RM8_P1_R01_Threshold.Text = ""
        RM8_P1_R01_Hysteresis.Text = ""
        RM8_P1_R01_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R01_Enable_Latching.Checked = False
        RM8_P1_R01_Normal_State.SelectedIndex = 0
        RM8_P1_R02_Parameter.SelectedIndex = 0
        RM8_P1_R02_Threshold.Text = ""
        RM8_P1_R02_Hysteresis.Text = ""
        RM8_P1_R02_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R02_Enable_Latching.Checked = False
        RM8_P1_R02_Normal_State.SelectedIndex = 0
        RM8_P1_R03_Parameter.SelectedIndex = 0
        RM8_P1_R03_Threshold.Text = ""
        RM8_P1_R03_Hysteresis.Text = ""
        RM8_P1_R03_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R03_Enable_Latching.Checked = False
        RM8_P1_R03_Normal_State.SelectedIndex = 0
        RM8_P1_R04_Parameter.SelectedIndex = 0
        RM8_P1_R04_Threshold.Text = ""
        RM8_P1_R04_Hysteresis.Text = ""
        RM8_P1_R04_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R04_Enable_Latching.Checked = False
        RM8_P1_R04_Normal_State.SelectedIndex = 0
        RM8_P1_R05_Parameter.SelectedIndex = 0
        RM8_P1_R05_Threshold.Text = ""
        RM8_P1_R05_Hysteresis.Text = ""
        RM8_P1_R05_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R05_Enable_Latching.Checked = False
        RM8_P1_R05_Normal_State.SelectedIndex = 0
        RM8_P1_R06_Parameter.SelectedIndex = 0
        RM8_P1_R06_Threshold.Text = ""
        RM8_P1_R06_Hysteresis.Text = ""
        RM8_P1_R06_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R06_Enable_Latching.Checked = False
        RM8_P1_R06_Normal_State.SelectedIndex = 0
        RM8_P1_R07_Parameter.SelectedIndex = 0
        RM8_P1_R07_Threshold.Text = ""
        RM8_P1_R07_Hysteresis.Text = ""
        RM8_P1_R07_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R07_Enable_Latching.Checked = False
        RM8_P1_R07_Normal_State.SelectedIndex = 0
        RM8_P1_R08_Parameter.SelectedIndex = 0
        RM8_P1_R08_Threshold.Text = ""
        RM8_P1_R08_Hysteresis.Text = ""
        RM8_P1_R08_Trigger_Condition.SelectedIndex = 0
        RM8_P1_R08_Enable_Latching.Checked = False
        RM8_P1_R08_Normal_State.SelectedIndex = 0
        ' Invalidate only marks the two tab pages for redraw, and the repaint happens later on the
        ' message loop. It runs after all the row writes so that the pages are redrawn once, with
        ' the final values.
        tabRM1A.Invalidate()
        tabRM1B.Invalidate()
    End Sub
    ''' <summary>
    ''' Resets the snapshot and event-recording options. It does not set openSetup.
    ''' </summary>
    Private Sub DefEvSnap()
        'Begin EvSnap Default Values
        Recorded_Samples_Per_Cycle.Text = "256"
        Waveform_Snapshot_Interval_In_Hours.Text = "OFF"
        Waveform_Snapshot_At_Startup.Checked = False
        ' NumericUpDown value: hour 0 must be inside the control's Minimum..Maximum range or the
        ' assignment throws.
        Snapshot_Trigger_Hour.Value = 0
        Capture_End_Of_Event.Checked = True
        Event_RMS_Recording_Definition.SelectedIndex = 0
        Enable_Event_Overflow_Protection.Checked = True
        Enable_Extended_RMS_Event_Recording.Checked = False
        Waveform_Pre_Trigger_Location.SelectedIndex = 0
        'End EvSnap Default Values
    End Sub
    ''' <summary>
    ''' Sets phase-to-neutral and phase-to-phase event thresholds, RVC, HF impulse, frequency, major
    ''' dip and waveshape defaults. Everything runs between openSetup = True and openSetup = False.
    ''' </summary>
    Private Sub DefVoltT()
        ' openSetup stays True for the whole body, so every change handler fired by these
        ' assignments sees it set. The method has no Try/Finally, so if an assignment throws, the
        ' flag is left True.
        openSetup = True
        Phase_To_Neutral_Events.Text = "AUTO"
        ' Both voltage groups get the same set of values: dip at 90.00, swell at 110.00,
        ' interruption at 10.00 and hysteresis at 2.00 percent. Each one passes through
        ' changeDecimalPoint with decpoint before it is shown.
        Phase_To_Neutral_Dip_Threshold_In_Percent.Text = Functions.changeDecimalPoint("90.00", decpoint)
        Phase_To_Neutral_Swell_Threshold_In_Percent.Text = Functions.changeDecimalPoint("110.00", decpoint)
        Phase_To_Neutral_Interruption_Threshold_In_Percent.Text = Functions.changeDecimalPoint("10.00", decpoint)
        Phase_To_Neutral_Event_Hysteresis_In_Percent.Text = Functions.changeDecimalPoint("2.00", decpoint)

        Phase_To_Phase_Events.Text = "AUTO"
        Phase_To_Phase_Dip_Threshold_In_Percent.Text = Functions.changeDecimalPoint("90.00", decpoint)
        Phase_To_Phase_Swell_Threshold_In_Percent.Text = Functions.changeDecimalPoint("110.00", decpoint)
        Phase_To_Phase_Interruption_Threshold_In_Percent.Text = Functions.changeDecimalPoint("10.00", decpoint)
        Phase_To_Phase_Event_Hysteresis_In_Percent.Text = Functions.changeDecimalPoint("2.00", decpoint)

        ' RVC values are plain whole-number strings ("6", "2") and skip changeDecimalPoint, unlike
        ' the dip and swell percentages above.
        Phase_To_Neutral_RVC_Events.Text = "OFF"
        Phase_To_Neutral_RVC_Threshold_In_Percent.Text = "6"
        Phase_To_Neutral_RVC_Hysteresis_In_Percent.Text = "2"

        Phase_To_Phase_RVC_Events.Text = "OFF"
        Phase_To_Phase_RVC_Threshold_In_Percent.Text = "6"
        Phase_To_Phase_RVC_Hysteresis_In_Percent.Text = "2"
        ' Begin Setup Def Values
        HF_Impulse_Recording.Checked = False
        HF_Impulse_DC_Averaging.Checked = False
        HF_Impulse_No_Lower_Threshold_Limit.Checked = False
        HF_Impulse_Configuration.Text = "4-channels"
        HF_Impulse_Threshold_in_Volts.Text = "2000"
        ' End Setup Def Values
        Frequency_Events.Checked = False
        ' The frequency band is symmetric around 100 percent, 0.50 below and 0.50 above, with a
        ' hysteresis of 0.20 percent.
        Underfrequency_Threshold_In_Percent.Text = Functions.changeDecimalPoint("99.50", decpoint)
        Overfrequency_Threshold_In_Percent.Text = Functions.changeDecimalPoint("100.50", decpoint)
        Frequency_Event_Hysteresis_In_Percent.Text = Functions.changeDecimalPoint("0.20", decpoint)

        ' All four major dip levels are disabled with the word "OFF", and their durations are set
        ' to "0".
        Major_Dip_Threshold_Settings.Text = "OFF"
        Major_Dip_Threshold_Level_1_in_Percent.Text = "OFF"
        Major_Dip_Threshold_Level_2_in_Percent.Text = "OFF"
        Major_Dip_Threshold_Level_3_in_Percent.Text = "OFF"
        Major_Dip_Threshold_Level_4_in_Percent.Text = "OFF"

        Major_Dip_Threshold_Level_1_Duration_in_Seconds.Text = "0"
        Major_Dip_Threshold_Level_2_Duration_in_Seconds.Text = "0"
        Major_Dip_Threshold_Level_3_Duration_in_Seconds.Text = "0"
        Major_Dip_Threshold_Level_4_Duration_in_Seconds.Text = "0"

        Waveshape_Change_Events.Checked = False
        Voltage_Threshold_In_Percent_Of_Nominal.Text = Functions.changeDecimalPoint("20.0", decpoint)
        Duration_Threshold_In_Percent_Of_Cycle.Text = Functions.changeDecimalPoint("10.0", decpoint)
        ' Clearing the flag is the last step, after every control above has taken its default.
        openSetup = False
    End Sub
    ''' <summary>
    ''' Resets dual-voltage mode and the Voltage 2 settings. L1, L2 and L3 all get events off, with
    ''' dip at 90, swell at 110 and hysteresis at 2 percent of the Voltage 2 nominal.
    ''' </summary>
    Private Sub DefDualV()
        ' Begin Setup Def Values
        Dual_Voltage_Mode.Checked = False
        Attenuator_Model_DualVoltageMode.SelectedIndex = 0
        Dual_Power_Mode.Checked = False
        ' openSetup is raised only after the first three assignments. Change events from
        ' Dual_Voltage_Mode, the attenuator model and Dual_Power_Mode therefore run with openSetup
        ' at whatever value it had before this call.
        openSetup = True
        Voltage_2_Nominal_Voltage.Text = "120"
        ' Both ratios default to the text "1:1", written directly rather than through
        ' changeDecimalPoint.
        DVRatio.Text = "1:1"
        DVRange.SelectedIndex = 0
        DVNRatio.Text = "1:1"
        Voltage_2_Cabling_Configuration.SelectedIndex = 0
        ' The source labels default to "SRC 1" for the mains voltage and "SRC 2" for Voltage 2.
        Voltage_Mains_Label.Text = "SRC 1"
        Voltage_2_Label.Text = "SRC 2"
        Voltage_2_L1_Dip_Events.Checked = False
        Voltage_2_L1_Swell_Events.Checked = False
        Voltage_2_L1_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "90"
        Voltage_2_L1_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "110"
        Voltage_2_L1_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "2"

        Voltage_2_L2_Dip_Events.Checked = False
        Voltage_2_L2_Swell_Events.Checked = False
        Voltage_2_L2_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "90"
        Voltage_2_L2_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "110"
        Voltage_2_L2_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "2"

        Voltage_2_L3_Dip_Events.Checked = False
        Voltage_2_L3_Swell_Events.Checked = False
        Voltage_2_L3_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "90"
        Voltage_2_L3_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "110"
        Voltage_2_L3_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal.Text = "2"

        ' The DVmin and DVmax defaults of 95 and 105 match the min and max volts of interest that
        ' DefTrend writes.
        DVmin.Text = "95"
        DVmax.Text = "105"
        ' End Setup Def Values
        openSetup = False
    End Sub
    ''' <summary>
    ''' Resets the phase, neutral, earth, I6, I7 and I8 groups, then runs two loops.
    ''' lowThresholdBoxes also holds the I9 to I14 low-threshold boxes, so this method zeroes those
    ''' channels' low thresholds too. DefAddCurT never writes those boxes.
    ''' </summary>
    Private Sub DefCurrentT()
        Dim lowThresholdBoxes() As TextBox = {Phase_Current_Low_Threshold_In_Amps, Neutral_Current_Low_Threshold_In_Amps, Earth_Current_Low_Threshold_In_Amps, Current_I6_Low_Threshold_In_Amps, Current_I7_Low_Threshold_In_Amps, Current_I8_Low_Threshold_In_Amps, Current_I9_Low_Threshold_In_Amps, Current_I10_Low_Threshold_In_Amps, Current_I11_Low_Threshold_In_Amps, Current_I12_Low_Threshold_In_Amps, Current_I13_Low_Threshold_In_Amps, Current_I14_Low_Threshold_In_Amps}
        ' cbArr holds the Over, Under and Inrush boxes for phase and I6 to I8. The neutral and
        ' earth groups have none in this array, so this method leaves any such boxes unchanged.
        Dim cbArr() As CheckBox = {Over_Phase_Events, Under_Phase_Events, Inrush_Phase_Events, Over_I6_Events, Under_I6_Events, Inrush_I6_Events, Over_I7_Events, Under_I7_Events, Inrush_I7_Events, Over_I8_Events, Under_I8_Events, Inrush_I8_Events, Over_Phase_Events, Under_Phase_Events, Inrush_Phase_Events, Over_I6_Events, Under_I6_Events, Inrush_I6_Events, Over_I7_Events, Under_I7_Events, Inrush_I7_Events, Over_I8_Events, Under_I8_Events, Inrush_I8_Events}

        ' Begin Setup Def Values
        openSetup = True

        ' Each group follows the same pattern: group events off, level threshold 1 A, hysteresis
        ' 0.5 A via changeDecimalPoint, and inrush at 10000 A over 1 cycle.
        Phase_Current_Events.Checked = False
        Phase_Current_Level_Threshold_In_Amps.Text = "1"
        Phase_Current_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Phase_Current_Inrush_Threshold_In_Amps.Text = "10000"
        Phase_Current_Inrush_Threshold_In_Cycles.Value = 1

        Neutral_Current_Events.Checked = False
        Neutral_Current_Level_Threshold_In_Amps.Text = "1"
        Neutral_Current_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Neutral_Current_Inrush_Threshold_In_Amps.Text = "10000"
        Neutral_Current_Inrush_Threshold_In_Cycles.Value = 1

        Earth_Current_Events.Checked = False
        Earth_Current_Level_Threshold_In_Amps.Text = "1"
        Earth_Current_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Earth_Current_Inrush_Threshold_In_Amps.Text = "10000"
        Earth_Current_Inrush_Threshold_In_Cycles.Value = 1

        Current_I6_Events.Checked = False
        Current_I6_Level_Threshold_In_Amps.Text = "1"
        Current_I6_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I6_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I6_Inrush_Threshold_In_Cycles.Value = 1

        Current_I7_Events.Checked = False
        Current_I7_Level_Threshold_In_Amps.Text = "1"
        Current_I7_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I7_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I7_Inrush_Threshold_In_Cycles.Value = 1

        Current_I8_Events.Checked = False
        Current_I8_Level_Threshold_In_Amps.Text = "1"
        Current_I8_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I8_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I8_Inrush_Threshold_In_Cycles.Value = 1

        ' UBound returns the last index, so the loop covers every element. It turns on each Over,
        ' Under and Inrush box even though the group enable boxes above were just set off.
        For k As Integer = 0 To UBound(cbArr)
            cbArr(k).Checked = True
        Next

        ' This runs last, so every box in lowThresholdBoxes ends as "0" even if an earlier line in this method
        ' wrote to it.
        For k As Integer = 0 To UBound(lowThresholdBoxes)
            ' Zero is written as the plain string "0", with no decimal-point conversion.
            lowThresholdBoxes(k).Text = "0"
        Next

        ' The flag is cleared only after both loops, so the change events fired by the loops also
        ' see openSetup as True.
        openSetup = False
    End Sub
    ''' <summary>
    ''' Applies the same per-channel pattern as DefCurrentT to I9 to I14, with levels at 1 A,
    ''' hysteresis at 0.5 A and inrush at 10000 A. It has no low-threshold loop.
    ''' </summary>
    Private Sub DefAddCurT()
        Dim cbArr() As CheckBox = {Over_I9_Events, Under_I9_Events, Inrush_I9_Events, Over_I10_Events, Under_I10_Events, Inrush_I10_Events, Over_I11_Events, Under_I11_Events, Inrush_I11_Events, Over_I12_Events, Under_I12_Events, Inrush_I12_Events, Over_I13_Events, Under_I13_Events, Inrush_I13_Events, Over_I14_Events, Under_I14_Events, Inrush_I14_Events}

        ' Begin Setup Def Values
        openSetup = True

        Current_I9_Events.Checked = False
        Current_I9_Level_Threshold_In_Amps.Text = "1"
        Current_I9_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I9_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I9_Inrush_Threshold_In_Cycles.Value = 1

        Current_I10_Events.Checked = False
        Current_I10_Level_Threshold_In_Amps.Text = "1"
        Current_I10_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I10_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I10_Inrush_Threshold_In_Cycles.Value = 1

        Current_I11_Events.Checked = False
        Current_I11_Level_Threshold_In_Amps.Text = "1"
        Current_I11_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I11_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I11_Inrush_Threshold_In_Cycles.Text = Functions.changeDecimalPoint("1", decpoint)

        Current_I12_Events.Checked = False
        Current_I12_Level_Threshold_In_Amps.Text = "1"
        Current_I12_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I12_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I12_Inrush_Threshold_In_Cycles.Value = 1

        Current_I13_Events.Checked = False
        Current_I13_Level_Threshold_In_Amps.Text = "1"
        Current_I13_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I13_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I13_Inrush_Threshold_In_Cycles.Value = 1

        Current_I14_Events.Checked = False
        Current_I14_Level_Threshold_In_Amps.Text = "1"
        Current_I14_Level_Hysteresis_In_Amps.Text = Functions.changeDecimalPoint("0.5", decpoint)
        Current_I14_Inrush_Threshold_In_Amps.Text = "10000"
        Current_I14_Inrush_Threshold_In_Cycles.Value = 1

        ' cbArr holds 18 boxes, three (Over, Under, Inrush) for each of the six channels I9 to
        ' I14, and the loop checks them all.
        For k As Integer = 0 To UBound(cbArr)
            cbArr(k).Checked = True
        Next
        openSetup = False
    End Sub
    ''' <summary>
    ''' Resets the analog input channels and DIG1. AN1 and AN3 default to dip 2.00 and swell 60.00,
    ''' AN2 and AN4 to dip 10.00 and swell 50.00. The AN1_AN2 and AN3_AN4 pairs copy the AN1 values,
    ''' and every hysteresis is 0.50. The pair event settings are combo boxes set to index 0, while
    ''' the single-channel ones are checkboxes.
    ''' </summary>
    Private Sub DefAuxT()
        ' Begin Setup Def Values
        openSetup = True

        AN1_E_Dip_Events.Checked = False
        AN1_E_Swell_Events.Checked = False
        AN1_E_Dip_Threshold_In_Volts.Text = Functions.changeDecimalPoint("2.00", decpoint)
        AN1_E_Swell_Threshold_In_Volts.Text = Functions.changeDecimalPoint("60.00", decpoint)
        AN1_E_Event_Hysteresis_In_Volts.Text = Functions.changeDecimalPoint("0.50", decpoint)

        AN2_E_Dip_Events.Checked = False
        AN2_E_Swell_Events.Checked = False
        AN2_E_Dip_Threshold_In_Volts.Text = Functions.changeDecimalPoint("10.00", decpoint)
        AN2_E_Swell_Threshold_In_Volts.Text = Functions.changeDecimalPoint("50.00", decpoint)
        AN2_E_Event_Hysteresis_In_Volts.Text = Functions.changeDecimalPoint("0.50", decpoint)

        AN1_AN2_Dip_Events.SelectedIndex = 0
        AN1_AN2_Swell_Events.SelectedIndex = 0
        AN1_AN2_Dip_Threshold_In_Volts.Text = Functions.changeDecimalPoint("2.00", decpoint)
        AN1_AN2_Swell_Threshold_In_Volts.Text = Functions.changeDecimalPoint("60.00", decpoint)
        AN1_AN2_Event_Hysteresis_In_Volts.Text = Functions.changeDecimalPoint("0.50", decpoint)

        AN3_E_Dip_Events.Checked = False
        AN3_E_Swell_Events.Checked = False
        AN3_E_Dip_Threshold_In_Volts.Text = Functions.changeDecimalPoint("2.00", decpoint)
        AN3_E_Swell_Threshold_In_Volts.Text = Functions.changeDecimalPoint("60.00", decpoint)
        AN3_E_Event_Hysteresis_In_Volts.Text = Functions.changeDecimalPoint("0.50", decpoint)

        AN4_E_Dip_Events.Checked = False
        AN4_E_Swell_Events.Checked = False
        AN4_E_Dip_Threshold_In_Volts.Text = Functions.changeDecimalPoint("10.00", decpoint)
        AN4_E_Swell_Threshold_In_Volts.Text = Functions.changeDecimalPoint("50.00", decpoint)
        AN4_E_Event_Hysteresis_In_Volts.Text = Functions.changeDecimalPoint("0.50", decpoint)

        AN3_AN4_Dip_Events.SelectedIndex = 0
        AN3_AN4_Swell_Events.SelectedIndex = 0
        AN3_AN4_Dip_Threshold_In_Volts.Text = Functions.changeDecimalPoint("2.00", decpoint)
        AN3_AN4_Swell_Threshold_In_Volts.Text = Functions.changeDecimalPoint("60.00", decpoint)
        AN3_AN4_Event_Hysteresis_In_Volts.Text = Functions.changeDecimalPoint("0.50", decpoint)

        ' DIG1 is given a low threshold of 0.2 and a high threshold of 0.7, with 0.1 hysteresis,
        ' all passed through changeDecimalPoint.
        Enable_DIG1_Events.Checked = False
        DIG1_Normal_State.SelectedIndex = 0
        DIG1_Low_Threshold.Text = Functions.changeDecimalPoint("0.2", decpoint)
        DIG1_High_Threshold.Text = Functions.changeDecimalPoint("0.7", decpoint)
        DIG1_Event_Hysteresis.Text = Functions.changeDecimalPoint("0.1", decpoint)

        openSetup = False
    End Sub
    ''' <summary>
    ''' Resets the temperature unit and probes A and B. Serial numbers and channel names are cleared
    ''' to empty text, and both probes get identical thresholds.
    ''' </summary>
    Private Sub DefTempT()
        ' Begin Setup Def Values
        openSetup = True
        Temperature_Unit.SelectedIndex = 0

        Probe_A_Serial_Number.Text = ""
        Probe_A_Channel_Name.Text = ""

        Probe_B_Serial_Number.Text = ""
        Probe_B_Channel_Name.Text = ""

        ' Temperature events span 0 to 50 deg C with 2 degrees of hysteresis. Humidity events span
        ' 5 to 90 percent RH with 2 percent of hysteresis.
        Probe_A_Overtemperature_Events.Checked = False
        Probe_A_Overtemperature_Threshold_in_Deg_C.Text = "50"
        Probe_A_Undertemperature_Events.Checked = False
        Probe_A_Undertemperature_Threshold_in_Deg_C.Text = "0"
        Probe_A_Temperature_Event_Hysteresis_in_Deg_C.Text = "2"
        Probe_A_High_Humidity_Events.Checked = False
        Probe_A_High_Humidity_Threshold_in_Percent_RH.Text = "90"
        Probe_A_Low_Humidity_Events.Checked = False
        Probe_A_Low_Humidity_Threshold_in_Percent_RH.Text = "5"
        Probe_A_Humidity_Event_Hysteresis_in_Percent_RH.Text = "2"

        Probe_B_Overtemperature_Events.Checked = False
        Probe_B_Overtemperature_Threshold_in_Deg_C.Text = "50"
        Probe_B_Undertemperature_Events.Checked = False
        Probe_B_Undertemperature_Threshold_in_Deg_C.Text = "0"
        Probe_B_Temperature_Event_Hysteresis_in_Deg_C.Text = "2"
        Probe_B_High_Humidity_Events.Checked = False
        Probe_B_High_Humidity_Threshold_in_Percent_RH.Text = "90"
        Probe_B_Low_Humidity_Events.Checked = False
        Probe_B_Low_Humidity_Threshold_in_Percent_RH.Text = "5"
        Probe_B_Humidity_Event_Hysteresis_in_Percent_RH.Text = "2"

        ' The pressure mode and unit combo boxes both take their first entry, which needs at least
        ' one item in each.
        Pressure_Mode.SelectedIndex = 0
        Pressure_Unit.SelectedIndex = 0
        openSetup = False
    End Sub
    ''' <summary>
    ''' Resets the acceleration probe settings. It does not use openSetup. The D suffix marks
    ''' Decimal literals, the type of NumericUpDown.Value.
    ''' </summary>
    Private Sub DefAccel()
        Probe_A_LED_Activity.Checked = True
        Probe_B_LED_Activity.Checked = True
        Probe_A_Acceleration_Range_in_g.SelectedIndex = 0
        Probe_B_Acceleration_Range_in_g.SelectedIndex = 0

        Probe_A_Remove_Gravity_Vector.Checked = True
        Probe_B_Remove_Gravity_Vector.Checked = True
        ' Index 2 selects the third entry, so each samples-per-second list must hold at least
        ' three items, or ArgumentOutOfRangeException is thrown.
        Probe_A_Acceleration_Samples_Per_Second.SelectedIndex = 2
        Probe_B_Acceleration_Samples_Per_Second.SelectedIndex = 2

        ' Only probe A's display unit is reset here; this method writes no probe B counterpart.
        Probe_A_Acceleration_Display_Unit.SelectedIndex = 0

        Enable_Probe_A_Mechanical_Shock_Events.Checked = False
        Enable_Probe_B_Mechanical_Shock_Events.Checked = False
        ' The shock threshold of 0.05 must lie within the NumericUpDown's Minimum..Maximum range,
        ' as must the tilt, seismic and vibration values below.
        Probe_A_Mechanical_Shock_Threshold_in_g_per_millisecond.Value = 0.05D
        Probe_B_Mechanical_Shock_Threshold_in_g_per_millisecond.Value = 0.05D

        Probe_A_Tilt_Orientation_Change_Mode.Checked = False
        Probe_B_Tilt_Orientation_Change_Mode.Checked = False

        Enable_Probe_A_Tilt_Events.Checked = False
        Enable_Probe_B_Tilt_Events.Checked = False

        Probe_A_Tilt_Threshold_in_Degrees.Value = 90
        Probe_B_Tilt_Threshold_in_Degrees.Value = 90


        Enable_Probe_A_Seismic_Events.Checked = False
        Enable_Probe_B_Seismic_Events.Checked = False
        Probe_A_Seismic_Threshold_in_g.Value = 0.02D
        Probe_B_Seismic_Threshold_in_g.Value = 0.02D

        Enable_Probe_A_Vibration_Events.Checked = False
        Enable_Probe_B_Vibration_Events.Checked = False
        Probe_A_Vibration_Threshold_in_g.Value = 0.01D
        Probe_B_Vibration_Threshold_in_g.Value = 0.01D

        Probe_A_Vibration_minimum_duration_in_Seconds.Value = 2
        Probe_B_Vibration_minimum_duration_in_Seconds.Value = 2

        Probe_A_Vibration_Normal_Condition.Checked = False
        Probe_B_Vibration_Normal_Condition.Checked = False
    End Sub
    ''' <summary>
    ''' Resets the trend recording options and the ranges of interest. The current channels default
    ''' to a minimum of "0" and a maximum of "AUTO", and the analog inputs to 0 to 10 RMS volts.
    ''' </summary>
    Private Sub DefTrend()
        Enable_Daily_Trends.Checked = True
        Enable_Weekly_Trends.Checked = True
        Enable_Monthly_Trends.Checked = True
        Enable_IEC_61000DASH4DASH30_PQDIF_Generation.SelectedIndex = 0

        Trend_Individual_Phases.SelectedIndex = 0
        Omit_IEC_Flagged_Data_From_Stats.Checked = True
        Unbalance_Component_To_Trend.Text = "NEGATIVE"
        ' Index 2 is the third entry of the polarity list, and AN_Power_Polarity_Of_Interest below
        ' uses the same index.
        Power_Polarity_of_Interest.SelectedIndex = 2
        Min_Volts_of_Interest_in_Percent_of_Nominal.Text = "95"
        Max_Volts_of_Interest_in_Percent_of_Nominal.Text = "105"
        Min_Current_of_Interest_in_Amps.Text = "0"
        Max_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_Neutral_Current_of_Interest_in_Amps.Text = "0"
        Max_Neutral_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_Earth_Current_of_Interest_in_Amps.Text = "0"
        Max_Earth_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I6_Current_of_Interest_in_Amps.Text = "0"
        Max_I6_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I7_Current_of_Interest_in_Amps.Text = "0"
        Max_I7_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I8_Current_of_Interest_in_Amps.Text = "0"
        Max_I8_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I9_Current_of_Interest_in_Amps.Text = "0"
        Max_I9_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I10_Current_of_Interest_in_Amps.Text = "0"
        Max_I10_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I11_Current_of_Interest_in_Amps.Text = "0"
        Max_I11_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I12_Current_of_Interest_in_Amps.Text = "0"
        Max_I12_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I13_Current_of_Interest_in_Amps.Text = "0"
        Max_I13_Current_of_Interest_in_Amps.Text = "AUTO"
        Min_I14_Current_of_Interest_in_Amps.Text = "0"
        Max_I14_Current_of_Interest_in_Amps.Text = "AUTO"
        ' The frequency range of interest, 99 to 101 percent, is wider than the 99.50 to 100.50
        ' event band that DefVoltT sets.
        Min_Frequency_of_Interest_in_Percent_of_Nominal.Text = "99"
        Max_Frequency_of_Interest_in_Percent_of_Nominal.Text = "101"

        Min_AN1_E_of_Interest_in_RMS_volts.Text = "0"
        Max_AN1_E_of_Interest_in_RMS_volts.Text = "10"
        Min_AN2_E_of_Interest_in_RMS_volts.Text = "0"
        Max_AN2_E_of_Interest_in_RMS_volts.Text = "10"

        Min_AN1_AN2_of_Interest_in_RMS_volts.Text = "0"
        Max_AN1_AN2_of_Interest_in_RMS_volts.Text = "10"

        Min_AN3_E_of_Interest_in_RMS_volts.Text = "0"
        Max_AN3_E_of_Interest_in_RMS_volts.Text = "10"
        Min_AN4_E_of_Interest_in_RMS_volts.Text = "0"
        Max_AN4_E_of_Interest_in_RMS_volts.Text = "10"

        Min_AN3_AN4_of_Interest_in_RMS_volts.Text = "0"
        Max_AN3_AN4_of_Interest_in_RMS_volts.Text = "10"

        AN_Power_Polarity_Of_Interest.SelectedIndex = 2
        ' Temperature and humidity are NumericUpDown values, unlike most of the text fields around
        ' them. The 0 to 50 deg C range matches the probe event limits in DefTempT.
        Min_Temperature_of_Interest_in_DegC.Value = 0
        Max_Temperature_of_Interest_in_DegC.Value = 50
        Min_Humidity_of_Interest_in_RH.Value = 0
        Max_Humidity_of_Interest_in_RH.Value = 100
        Min_Baro_Pressure_of_Interest_in_hPa.Text = "950"
        Max_Baro_Pressure_of_Interest_in_hPa.Text = "1050"
        Min_Vector_Acceleration_of_Interest_in_m_per_second2.Value = 0
        ' 0.5D is a Decimal literal for NumericUpDown.Value.
        Max_Vector_Acceleration_of_Interest_in_m_per_second2.Value = 0.5D
        Max_Voltage_Unbalance_of_Interest_in_Percent.Text = "10"
        Max_Current_Unbalance_of_Interest_in_Percent.Text = "99"
        Max_Voltage_THD_of_Interest_in_Percent.Text = "10"
        Max_Current_TDD_of_Interest_in_Percent.Text = "25"
        Max_Flicker_of_Interest.Text = "4"

        Max_2DASH150kHz_Conducted_Emissions_of_Interest_in_Volt.Value = 1
        Max_2DASH9kHz_Conducted_Emissions_of_Interest_in_Volt.Value = 1

        ' GIF phase aggregation is always turned on here, while the scale box below follows the
        ' model radio button.
        Phase_Aggregation_2DASH150kHz_GIF.Checked = True
        ' This copies the current state of rdNorreLor3LV, so this default depends on which model is
        ' selected when DefTrend runs. Call it after that radio button is set.
        Scale_2DASH150kHz_Conducted_Emissions.Checked = rdNorreLor3LV.Checked

    End Sub
    ''' <summary>
    ''' Resets the harmonics settings. Only the IEC interval box depends on NorreLorMode.
    ''' </summary>
    Private Sub DefHarm()
        Enable_Snapshot_Harmonics.Checked = True
        Enable_Snapshot_Harmonics_Power.Checked = False
        Record_Voltage_THD.Checked = True
        Voltage_Harmonics_Unit.SelectedIndex = 0
        Record_Current_TDD.Checked = True
        Current_Harmonics_Distortion.SelectedIndex = 0
        Individual_Harmonics_in_Percent_of_IL.Checked = False
        ' Checking rdRated clears any other radio button in the same container, as long as those
        ' buttons use AutoCheck.
        rdRated.Checked = True
        ' The trend harmonic interval defaults to the word "OFF", not a number of minutes.
        Trend_Harmonic_Interval_In_Minutes.Text = "OFF"
        Streaming_Harmonic_Order.Value = 1
        Individual_Harmonics_in_Amps.Checked = True
        ' Even NorreLorMode values check the 10-minute interval box and odd values clear it. For
        ' example, 2 checks it and 3 clears it. A negative odd value gives a nonzero remainder in
        ' VB, so it also takes the Else branch.
        If NorreLorMode Mod 2 = 0 Then
            Record_IEC_61000DASH4DASH30_10_Min_Interval.Checked = True
        Else
            Record_IEC_61000DASH4DASH30_10_Min_Interval.Checked = False

        End If
        ' This runs after the NorreLorMode branch, and 3-second recordings are cleared whichever
        ' branch was taken.
        Enable_3_Second_Recordings.Checked = False
    End Sub
    ''' <summary>
    ''' Resets mains signaling. It does not touch openSetup.
    ''' </summary>
    Private Sub DefMains()
        'Begin Mains Def Values
        Mains_Signaling_Events.Checked = False
        Mains_Signaling_Threshold_In_Volts.Text = "60"
        Mains_Signaling_Recording_Period_In_Seconds.Text = "60"
        Mains_Signaling_Channel.Text = "L1"
        ' Only the harmonic frequency is decimal-valued, so it alone goes through
        ' changeDecimalPoint. The 60 V threshold and the 60 s period are plain strings.
        Mains_Signaling_Harmonic_In_Hz.Text = Functions.changeDecimalPoint("316.67", decpoint)
        'End Mains Def Values
    End Sub

End Class
