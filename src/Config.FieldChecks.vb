Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The boxes that the field checks join, in the order the checks read them by index.
    ''' </summary>
    Private Sub setFieldLists()
        ' The order of the entries is read by index, so it cannot be changed freely. Each
        ' Min_/Max_ pair, and DVmin/DVmax, must sit side by side with the minimum first, because
        ' checkNumericTextboxes looks for the partner only at index+1 or index-1. The four
        ' major-dip levels and their durations must stay as eight consecutive entries, level
        ' first, because majorDipFields walks them in steps of two. An entry with a fourth
        ' argument also accepts that exact word. Limits of 0, 0, as on the two RVC_Events boxes,
        ' accept only the number 0.
        numericTextBox = {
            New Limits(Phase_To_Phase_RVC_Threshold_In_Percent, 1, 20),
            New Limits(Phase_To_Phase_RVC_Hysteresis_In_Percent, 0, 10),
            New Limits(HF_Impulse_Threshold_in_Volts, 50, 6000),
            New Limits(Nominal_Phase_To_Neutral_Voltage, 1, 1000000),
            New Limits(Nominal_Phase_To_Phase_Voltage, 1, 1000000),
            New Limits(Phase_To_Neutral_Dip_Threshold_In_Percent, 0, 100),
            New Limits(Phase_To_Neutral_Swell_Threshold_In_Percent, 100, 200),
            New Limits(Phase_To_Neutral_Interruption_Threshold_In_Percent, 0, 100),
            New Limits(Phase_To_Neutral_Event_Hysteresis_In_Percent, 0, 10),
            New Limits(Phase_To_Phase_Dip_Threshold_In_Percent, 0, 100),
            New Limits(Phase_To_Phase_Swell_Threshold_In_Percent, 100, 200),
            New Limits(Phase_To_Phase_Interruption_Threshold_In_Percent, 0, 100),
            New Limits(Phase_To_Phase_Event_Hysteresis_In_Percent, 0, 10),
            New Limits(Underfrequency_Threshold_In_Percent, 90, 100),
            New Limits(Overfrequency_Threshold_In_Percent, 100, 110),
            New Limits(Frequency_Event_Hysteresis_In_Percent, 0, 10),
            New Limits(Major_Dip_Threshold_Level_1_in_Percent, 0, 100, "OFF"),
            New Limits(Major_Dip_Threshold_Level_1_Duration_in_Seconds, 0, 60),
            New Limits(Major_Dip_Threshold_Level_2_in_Percent, 0, 100, "OFF"),
            New Limits(Major_Dip_Threshold_Level_2_Duration_in_Seconds, 0, 60),
            New Limits(Major_Dip_Threshold_Level_3_in_Percent, 0, 100, "OFF"),
            New Limits(Major_Dip_Threshold_Level_3_Duration_in_Seconds, 0, 60),
            New Limits(Major_Dip_Threshold_Level_4_in_Percent, 0, 100, "OFF"),
            New Limits(Major_Dip_Threshold_Level_4_Duration_in_Seconds, 0, 60),
            New Limits(Voltage_Threshold_In_Percent_Of_Nominal, 0, 100),
            New Limits(Duration_Threshold_In_Percent_Of_Cycle, 0, 100),
            New Limits(Phase_To_Neutral_RVC_Threshold_In_Percent, 1, 20),
            New Limits(Phase_To_Neutral_RVC_Hysteresis_In_Percent, 0, 10),
            New Limits(Phase_To_Neutral_RVC_Events, 0, 0),
            New Limits(Phase_To_Phase_RVC_Events, 0, 0),
            New Limits(Voltage_2_Nominal_Voltage, 1, 1000000),
            New Limits(Voltage_2_L1_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal, 0, 100),
            New Limits(Voltage_2_L1_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal, 100, 200),
            New Limits(Voltage_2_L1_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal, 0, 10),
            New Limits(Voltage_2_L2_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal, 0, 100),
            New Limits(Voltage_2_L2_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal, 100, 200),
            New Limits(Voltage_2_L2_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal, 0, 10),
            New Limits(Voltage_2_L3_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal, 0, 100),
            New Limits(Voltage_2_L3_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal, 100, 200),
            New Limits(Voltage_2_L3_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal, 0, 10),
            New Limits(Phase_Current_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Phase_Current_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Phase_Current_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Phase_Current_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Neutral_Current_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Neutral_Current_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Neutral_Current_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Neutral_Current_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Earth_Current_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Earth_Current_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Earth_Current_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Earth_Current_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I6_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I6_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I6_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I6_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I7_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I7_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I7_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I7_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I8_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I8_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I8_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I8_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I9_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I9_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I9_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I9_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I10_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I10_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I10_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I10_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I11_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I11_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I11_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I11_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I12_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I12_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I12_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I12_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I13_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I13_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I13_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I13_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(Current_I14_Level_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I14_Level_Hysteresis_In_Amps, 0, 100000),
            New Limits(Current_I14_Inrush_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I14_Inrush_Threshold_In_Cycles, 1, 100),
            New Limits(AN1_E_Dip_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN1_E_Swell_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN1_E_Event_Hysteresis_In_Volts, 0, 1000000),
            New Limits(AN2_E_Dip_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN2_E_Swell_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN2_E_Event_Hysteresis_In_Volts, 0, 1000000),
            New Limits(AN1_AN2_Dip_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN1_AN2_Swell_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN1_AN2_Event_Hysteresis_In_Volts, 0, 1000000),
            New Limits(AN3_E_Dip_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN3_E_Swell_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN3_E_Event_Hysteresis_In_Volts, 0, 1000000),
            New Limits(AN4_E_Dip_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN4_E_Swell_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN4_E_Event_Hysteresis_In_Volts, 0, 1000000),
            New Limits(AN3_AN4_Dip_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN3_AN4_Swell_Threshold_In_Volts, -1000000, 1000000),
            New Limits(AN3_AN4_Event_Hysteresis_In_Volts, 0, 1000000),
            New Limits(Probe_A_Overtemperature_Threshold_in_Deg_C, -40, 185),
            New Limits(Probe_A_Undertemperature_Threshold_in_Deg_C, -40, 185),
            New Limits(Probe_A_Temperature_Event_Hysteresis_in_Deg_C, 0, 20),
            New Limits(Probe_A_High_Humidity_Threshold_in_Percent_RH, 0, 100),
            New Limits(Probe_A_Low_Humidity_Threshold_in_Percent_RH, 0, 100),
            New Limits(Probe_A_Humidity_Event_Hysteresis_in_Percent_RH, 0, 20),
            New Limits(Probe_B_Overtemperature_Threshold_in_Deg_C, -40, 185),
            New Limits(Probe_B_Undertemperature_Threshold_in_Deg_C, -40, 185),
            New Limits(Probe_B_Temperature_Event_Hysteresis_in_Deg_C, 0, 20),
            New Limits(Probe_B_High_Humidity_Threshold_in_Percent_RH, 0, 100),
            New Limits(Probe_B_Low_Humidity_Threshold_in_Percent_RH, 0, 100),
            New Limits(Probe_B_Humidity_Event_Hysteresis_in_Percent_RH, 0, 20),
            New Limits(Min_Volts_of_Interest_in_Percent_of_Nominal, 0, 200),
            New Limits(Max_Volts_of_Interest_in_Percent_of_Nominal, 0, 200),
            New Limits(Min_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_Neutral_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_Neutral_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_Earth_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_Earth_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I6_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I6_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I7_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I7_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I8_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I8_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I9_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I9_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I10_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I10_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I11_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I11_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I12_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I12_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I13_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I13_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_I14_Current_of_Interest_in_Amps, 0, 100000),
            New Limits(Max_I14_Current_of_Interest_in_Amps, 0, 100000, "AUTO"),
            New Limits(Min_Frequency_of_Interest_in_Percent_of_Nominal, 90, 110),
            New Limits(Max_Frequency_of_Interest_in_Percent_of_Nominal, 90, 110),
            New Limits(Min_AN1_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Max_AN1_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Min_AN2_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Max_AN2_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Min_AN1_AN2_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Max_AN1_AN2_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Min_AN3_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Max_AN3_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Min_AN4_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Max_AN4_E_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Min_AN3_AN4_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Max_AN3_AN4_of_Interest_in_RMS_volts, 0, 1000000),
            New Limits(Min_Baro_Pressure_of_Interest_in_hPa, 300, 1100),
            New Limits(Max_Baro_Pressure_of_Interest_in_hPa, 300, 1100),
            New Limits(Max_Voltage_Unbalance_of_Interest_in_Percent, 0, 100),
            New Limits(Max_Current_Unbalance_of_Interest_in_Percent, 0, 100),
            New Limits(Max_Voltage_THD_of_Interest_in_Percent, 0, 100),
            New Limits(Max_Current_TDD_of_Interest_in_Percent, 0, 100),
            New Limits(Max_Flicker_of_Interest, 0, 20),
            New Limits(DVmin, 0, 200),
            New Limits(DVmax, 0, 200),
            New Limits(Min_VFD_Ripple_Ratio_of_Interest, 0, 100),
            New Limits(Max_VFD_Ripple_Ratio_of_Interest, 0, 100),
            New Limits(Phase_Current_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Neutral_Current_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Earth_Current_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I6_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I7_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I8_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I9_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I10_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I11_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I12_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I13_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Current_I14_Low_Threshold_In_Amps, 0, 100000),
            New Limits(Mains_Signaling_Threshold_In_Volts, 0, 1000),
            New Limits(Mains_Signaling_Recording_Period_In_Seconds, 1, 3600),
            New Limits(Mains_Signaling_Harmonic_In_Hz, 100, 3000),
            New Limits(TDD_Available_Current_In_Amps, 0, 100000),
            New Limits(KYZ_Relay_in_Wh_per_Pulse, 0, 1000000),
            New Limits(Modbus_Slave_Device_Address, 1, 247),
            New Limits(Modbus_Register_Start_Address, 0, 65535),
            New Limits(NTP_Update_Interval_In_Hours, 1, 168),
            New Limits(Binary_File_Recording_Period_In_Minutes, 1, 1440),
            New Limits(Phasor_Measurement_Group_Delay_In_Microseconds, 0, 1000000),
            New Limits(PMU_GPS_Cable_Length_In_Meters, 0, 1000),
            New Limits(C37_Reporting_Rate_In_Frames_Per_Second, 1, 120),
            New Limits(RM8_P1_R01_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R01_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R02_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R02_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R03_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R03_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R04_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R04_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R05_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R05_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R06_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R06_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R07_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R07_Hysteresis, 0, 1000000),
            New Limits(RM8_P1_R08_Threshold, -1000000, 1000000),
            New Limits(RM8_P1_R08_Hysteresis, 0, 1000000),
            New Limits(L1_E_Voltage_Gain_Calibration_Factor, 0, 2),
            New Limits(L2_E_Voltage_Gain_Calibration_Factor, 0, 2),
            New Limits(L3_E_Voltage_Gain_Calibration_Factor, 0, 2),
            New Limits(N_E_Voltage_Gain_Calibration_Factor, 0, 2),
            New Limits(I6_Current_Gain_Calibration_Factor, 0, 2),
            New Limits(I7_Current_Gain_Calibration_Factor, 0, 2),
            New Limits(I8_Current_Gain_Calibration_Factor, 0, 2),
            New Limits(Potential_Transformer_Ratio, 0, 1000000),
            New Limits(Current_Transformer_Ratio, 0, 1000000),
            New Limits(Neutral_Current_Transformer_Ratio, 0, 1000000),
            New Limits(Earth_Current_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I6_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I7_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I8_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I9_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I10_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I11_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I12_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I13_Transformer_Ratio, 0, 1000000),
            New Limits(Current_I14_Transformer_Ratio, 0, 1000000),
            New Limits(AN1_E_Channel_Ratio, 0, 1000000),
            New Limits(AN2_E_Channel_Ratio, 0, 1000000),
            New Limits(AN3_E_Channel_Ratio, 0, 1000000),
            New Limits(AN4_E_Channel_Ratio, 0, 1000000),
            New Limits(AN8DASH1_Ratio, 0, 1000000),
            New Limits(AN8DASH2_Ratio, 0, 1000000),
            New Limits(AN8DASH3_Ratio, 0, 1000000),
            New Limits(AN8DASH4_Ratio, 0, 1000000),
            New Limits(AN8DASH5_Ratio, 0, 1000000),
            New Limits(AN8DASH6_Ratio, 0, 1000000),
            New Limits(AN8DASH7_Ratio, 0, 1000000),
            New Limits(AN8DASH8_Ratio, 0, 1000000)}
        ' The server boxes that checkURLs judges: each may be empty, or hold a host name, an IPv4
        ' address, or an http(s) URL whose host is the part checked.
        URLs = {NTP_Server, SNTP_Server, SMTP_Server_Address, POP_Email_Server_Address, FTP_Push_Server, SNMP_Trap_Server, IoT_Server, IoT_Authentication_Address}
        ' The port boxes for checkPorts, which require a whole number from 1 to 65535 and so
        ' refuse an empty box.
        Ports = {FTP_Control_Port, FTP_Data_Port, HTTP_Web_Server_Port, HTTP_Web_Server_Command_Port, Modbus_TCP_port, SNMP_Port, DNP3_Port, BACnet_Port, NTP_Server_Port, POP_Email_Server_Port, Device_Port, IoT_Port}
        ' The event summary recipients sit at 27 to 35, where Enable_Event_Summary_Email's case
        ' reads them; the outgoing-mail addresses fill the places before them.
        Dim outgoing() As TextBox = {Email_To_1, Email_To_2, Email_To_3, Email_To_4, Email_To_5, Email_CC_1, Email_CC_2, Email_CC_3, Email_CC_4, Email_CC_5, Email_Errors_To, NorreLor_Email_Account, IOT_BLE_Email_Inst}
        ' The outgoing list of 13 boxes is added twice, then Email_To_1 once more, which fills
        ' indices 0 to 26. Event_Summary_Email_To_1 to _3 then land at 27 to 29, the CCs at 30 to
        ' 32 and the BCCs at 33 to 35, 36 entries in all. Adding or removing a box before index 27
        ' shifts those places, and they are written as fixed numbers in checkEmails.
        emails = outgoing.Concat(outgoing).Concat({Email_To_1}).Concat({Event_Summary_Email_To_1, Event_Summary_Email_To_2, Event_Summary_Email_To_3, Event_Summary_Email_CC_1, Event_Summary_Email_CC_2, Event_Summary_Email_CC_3, Event_Summary_Email_BCC_1, Event_Summary_Email_BCC_2, Event_Summary_Email_BCC_3}).ToArray()
        ' The boxes checked by checkPasswords; a box that is disabled passes whatever it holds.
        passwords = {FTP_Password_1, FTP_Password_2, FTP_Password_3, FTP_Password_4, FTP_Password_5, HTTP_Password, HTTP_Admin_Password, SNMP_V3_Auth_Password, SNMP_V3_Priv_Password, SSH_Console_Password, NorreLor_Email_Password, FTP_Push_Password, Display_Passcode}
    End Sub

    ' 1 while the major-dip levels and durations disagree; ConfigTab_Selecting then keeps the tab.
    Private majordipFlag As Integer
    ' flagIPFixed's last result, as getLeaveFlag reads it.
    Private NetworkResult As Integer
    ' Never set; a positive value would keep the tab as majordipFlag does.
    Private FixVoltConn As Integer

    ''' <summary>
    ''' rangeMsg marks a minimum above its maximum. checkNumericTextboxes still compares a pair
    ''' whose partner carries this message, so a pair that is flagged on both sides can clear from
    ''' either side.
    ''' </summary>
    Const rangeMsg As String = "The minimum must not be above the maximum"
    ''' <summary>
    ''' markMajorDip clears a box only when it holds exactly dipLevelMsg or dipDurationMsg, so a
    ''' limit error already on that box is left in place.
    ''' </summary>
    Const dipLevelMsg As String = "Each major dip level must be below the level set before it"
    Const dipDurationMsg As String = "The duration must be above 0 while its level is set"
    ''' <summary>
    ''' verifyEmailBlanks may add a second line to this message, so it tests for its own message
    ''' with StartsWith rather than equality.
    ''' </summary>
    Const blankToMsg As String = "The event summary needs at least one To recipient"
    ''' <summary>
    ''' checkSameText clears only this message, from both probe boxes, so any other error on them
    ''' stays.
    ''' </summary>
    Const sameSerialMsg As String = "Probe A and probe B cannot have the same serial number"

    ''' <summary>
    ''' A numeric box: a number (local decimal separator) within its entry's limits, or the entry's
    ''' word; a Min_/Max_ (or ...min/...max) pair also keeps its minimum at most its maximum. A
    ''' disabled box holds no error.
    ''' </summary>
    Private Sub checkNumericTextboxes(sender As Object, e As EventArgs)
        ' The sender must be a box in numericTextBox; otherwise index is -1 and reading
        ' numericTextBox(index) fails.
        Dim index As Integer = Array.FindIndex(numericTextBox, Function(f) f.myBox Is sender)
        Dim name As String = sender.Name
        ' isMin is true for a Min_ prefix or a "min" suffix. Any other box counts as a maximum
        ' here, but its partner stays empty, so the pair test never runs for it.
        Dim isMin As Boolean = name.StartsWith("Min_") OrElse name.EndsWith("min")
        Dim other As Integer = If(isMin, index + 1, index - 1)
        Dim partner As String = ""
        If name.StartsWith("Min_") OrElse name.StartsWith("Max_") Then
            ' "Min_X".Substring(3) is "_X", so the partner name becomes "Max_X"; the same step
            ' turns "Max_X" into "Min_X".
            partner = If(isMin, "Max", "Min") & name.Substring(3)
        ElseIf name.EndsWith("min") OrElse name.EndsWith("max") Then
            ' For a suffix pair the last three letters are swapped, so "DVmin" becomes "DVmax".
            partner = name.Substring(0, name.Length - 3) & If(isMin, "max", "min")
        End If

        ' The partner name is worked out first, but a disabled box clears its error and stops here
        ' before any limit or pair check.
        If Not sender.Enabled Then
            setErrorProvider(ErrorProvider1, sender, "")
            Exit Sub
        End If
        ' Setting the sender's limit result here also removes any rangeMsg it held from an earlier
        ' comparison.
        setErrorProvider(ErrorProvider1, sender, limitError(numericTextBox(index)))
        ' The pair is compared only while both hold values their own limits accept.
        If partner <> "" AndAlso ErrorProvider1.GetError(sender) = "" AndAlso other >= 0 AndAlso other <= UBound(numericTextBox) AndAlso numericTextBox(other).myBox.Name = partner Then
            Dim partnerError As String = ErrorProvider1.GetError(numericTextBox(other).myBox)
            ' The parity of the pair's lower index is passed to isWrongRange, so inserting an
            ' entry earlier in the list changes it. Only the sender receives rangeMsg here; the
            ' partner's message changes only when its own check runs.
            If (partnerError = "" OrElse partnerError = rangeMsg) AndAlso isWrongRange(numericTextBox, index, Math.Min(index, other) Mod 2 = 0, False) Then
                setErrorProvider(ErrorProvider1, sender, rangeMsg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The error for an entry's text: "" when it is its word or a number within its limits.
    ''' </summary>
    Private Function limitError(entry As Limits) As String
        ' value is filled by isNumber and is read only after that call succeeds.
        Dim value As Decimal
        ' The word must match exactly, so "OFF" passes while "off" falls through to the number
        ' test and fails.
        If entry.word <> "" AndAlso entry.myBox.Text = entry.word Then Return ""
        ' Both bounds are inclusive: with limits 0 to 100, "100" passes and "100.5" fails.
        If isNumber(entry.myBox.Text, value) AndAlso value >= entry.minValue AndAlso value <= entry.maxValue Then Return ""
        ' For example, the entry (Major_Dip_Threshold_Level_1_in_Percent, 0, 100, "OFF") gives
        ' "Enter a number from 0 to 100 or OFF", followed by the decpoint separator.
        Return "Invalid value" & vbCrLf & "Enter a number from " & entry.minValue & " to " & entry.maxValue & If(entry.word = "", "", " or " & entry.word) & " (decimal separator " & decpoint & ")"
    End Function

    Private Function isNumber(text As String, ByRef value As Decimal) As Boolean
        ' Only a leading sign and the current culture's decimal separator are allowed. Spaces,
        ' thousands separators and exponents fail, and so does an empty string.
        Return Decimal.TryParse(text, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.CurrentCulture, value)
    End Function

    ''' <summary>
    ''' A ratio box holds "a:b", both sides numbers above 0 (as "1:1").
    ''' </summary>
    Private Sub Check_Ratios(sender As Object, e As EventArgs)
        ' "1:1:1" splits into three parts and fails, and an empty box splits into one part, so a
        ' ratio box cannot be left empty.
        Dim sides() As String = CStr(sender.Text).Split(":"c)
        Dim a, b As Decimal
        ' Each side goes through isNumber, so " 1:1" with a space fails, and "1:0" fails because
        ' the right side is not above 0.
        Dim isRatio As Boolean = sides.Length = 2 AndAlso isNumber(sides(0), a) AndAlso isNumber(sides(1), b) AndAlso a > 0 AndAlso b > 0
        setErrorProvider(ErrorProvider1, sender, If(isRatio, "", "Invalid ratio" & vbCrLf & "Ratio format is primary:secondary, both above 0 (e.g. 1:1)"))
    End Sub

    ''' <summary>
    ''' The four major-dip levels and their durations agree: each level set (not OFF) is below the
    ''' level set before it, and its duration is above 0. Joined to the eight boxes and to the
    ''' page's Leave, so the sender may be either.
    ''' </summary>
    Private Sub majorDipFields(sender As Object, e As EventArgs)
        ' The first level's entry is found by name, and its duration and the other three levels
        ' and durations are taken from the seven entries after it. If the name is missing, first
        ' is -1 and the loop fails.
        Dim first As Integer = Array.FindIndex(numericTextBox, Function(f) f.myBox.name = "Major_Dip_Threshold_Level_1_in_Percent")
        ' Starting at Decimal.MaxValue means level 1 is never flagged by the level rule.
        Dim previous As Decimal = Decimal.MaxValue
        Dim level, duration As Decimal
        ' The flag is reset on every run; markMajorDip sets it again for any box that is still
        ' wrong.
        majordipFlag = 0
        ' The loop visits first, first+2, first+4 and first+6, the four levels, each followed by
        ' its duration.
        For i = first To first + 6 Step 2
            Dim levelBox As TextBox = numericTextBox(i).myBox
            Dim durationBox As TextBox = numericTextBox(i + 1).myBox
            ' A box whose own limits refuse it already shows that error and is left out.
            Dim isSet As Boolean = levelBox.Enabled AndAlso levelBox.Text <> numericTextBox(i).word AndAlso limitError(numericTextBox(i)) = "" AndAlso isNumber(levelBox.Text, level)
            ' Equal levels are flagged too, so 80 followed by 80 is wrong, while 80, 70, 50
            ' passes.
            markMajorDip(levelBox, isSet AndAlso level >= previous, dipLevelMsg)
            ' A duration's own limits allow 0, so this rule is what rejects a 0 duration under a
            ' set level. A duration under an unset level is never flagged.
            markMajorDip(durationBox, isSet AndAlso limitError(numericTextBox(i + 1)) = "" AndAlso isNumber(durationBox.Text, duration) AndAlso duration <= 0, dipDurationMsg)
            ' Only a set level becomes the bound for the next one.
            If isSet Then previous = level
        Next
    End Sub

    ''' <summary>
    ''' Called for each level and duration box on every run, so a box that is now right loses this
    ''' message.
    ''' </summary>
    Private Sub markMajorDip(box As TextBox, isWrong As Boolean, msg As String)
        If isWrong Then
            setErrorProvider(ErrorProvider1, box, msg)
            majordipFlag = 1
        ElseIf ErrorProvider1.GetError(box) = msg Then
            setErrorProvider(ErrorProvider1, box, "")
        End If
    End Sub

    Private Sub checkPorts(sender As Object, e As EventArgs)
        Dim port As Integer
        ' NumberStyles.None accepts digits only: "080" passes as 80, while "+80", " 80" and an
        ' empty box fail. A number too large for an Integer fails to parse instead of overflowing.
        Dim isPort As Boolean = Integer.TryParse(sender.Text, Globalization.NumberStyles.None, Nothing, port) AndAlso port >= 1 AndAlso port <= 65535
        setErrorProvider(ErrorProvider1, sender, If(isPort, "", "Invalid port" & vbCrLf & "A port is a whole number from 1 to 65535"))
    End Sub

    ''' <summary>
    ''' An e-mail box is empty or holds a plain address; an event summary recipient also re-runs
    ''' the summary's need of a To recipient while the summary is on.
    ''' </summary>
    Private Sub checkEmails(sender As Object, e As EventArgs)
        Dim isEmail As Boolean = sender.Text = "" OrElse System.Text.RegularExpressions.Regex.IsMatch(sender.Text, "^[^@\s]+@[A-Za-z0-9-]+(\.[A-Za-z0-9-]+)+$")
        setErrorProvider(ErrorProvider1, sender, If(isEmail, "", "Invalid e-mail address" & vbCrLf & "(e.g. name@example.com)"))
        ' IndexOf returns the first place a box occurs, and the outgoing boxes occur first at 0 to
        ' 12. Only the event summary recipients therefore reach index 27 or above.
        If Enable_Event_Summary_Email.Checked AndAlso Array.IndexOf(emails, sender) >= 27 Then
            ' Whichever recipient changed, the error goes on emails(27), Event_Summary_Email_To_1.
            verifyEmailBlanks(27, 29, 30, 35, emails(27))
        End If
    End Sub

    ''' <summary>
    ''' With the event summary on: box shows an error while every To recipient (emails firstTo to
    ''' lastTo) is blank, saying so when only copies (firstCopy to lastCopy) are filled.
    ''' </summary>
    Private Sub verifyEmailBlanks(ByVal firstTo As Integer, ByVal lastTo As Integer, ByVal firstCopy As Integer, ByVal lastCopy As Integer, ByVal box As TextBox)
        ' The ranges include both ends, so 27 to 29 takes three boxes. Trim makes a box holding
        ' only spaces count as blank.
        Dim noTo As Boolean = emails.Skip(firstTo).Take(lastTo - firstTo + 1).All(Function(b) b.Text.Trim() = "")
        ' With 30 to 35 this covers the three CC and three BCC boxes.
        Dim hasCopy As Boolean = emails.Skip(firstCopy).Take(lastCopy - firstCopy + 1).Any(Function(b) b.Text.Trim() <> "")
        If noTo Then
            setErrorProvider(ErrorProvider1, box, blankToMsg & If(hasCopy, vbCrLf & "CC and BCC alone are not enough", ""))
        ElseIf ErrorProvider1.GetError(box).StartsWith(blankToMsg) Then
            setErrorProvider(ErrorProvider1, box, "")
        End If
    End Sub

    ''' <summary>
    ''' A server box is empty or holds a host name, an IPv4 address or an http(s) URL.
    ''' </summary>
    Private Sub checkURLs(sender As Object, e As EventArgs)
        Dim url As String = sender.Text
        Dim uri As Uri = Nothing
        If Uri.TryCreate(url, UriKind.Absolute, uri) AndAlso (uri.Scheme = "http" OrElse uri.Scheme = "https") Then url = uri.Host
        setErrorProvider(ErrorProvider1, sender, If(url = "" OrElse isHost(url), "", "Invalid address" & vbCrLf & "Enter a host name, an IP address or an http(s) URL"))
    End Sub

    Private Function isHost(host As String) As Boolean
        ' Text made only of digits and dots must be a full IPv4 address, so "10.0.0" fails instead
        ' of being read as a host name.
        If System.Text.RegularExpressions.Regex.IsMatch(host, "^[0-9.]+$") Then Return isIPv4(host)
        ' Labels are letters, digits and inner hyphens, separated by single dots. An underscore, a
        ' label starting or ending with a hyphen, or a trailing dot fails.
        Return System.Text.RegularExpressions.Regex.IsMatch(host, "^[A-Za-z0-9]([A-Za-z0-9-]*[A-Za-z0-9])?(\.[A-Za-z0-9]([A-Za-z0-9-]*[A-Za-z0-9])?)*$")
    End Function

    Private Function isIPv4(address As String) As Boolean
        Dim parts() As String = address.Split("."c)
        Return parts.Length = 4 AndAlso parts.All(Function(p) System.Text.RegularExpressions.Regex.IsMatch(p, "^[0-9]{1,3}$") AndAlso CInt(p) <= 255)
    End Function

    ''' <summary>
    ''' A password: at most 32 characters, no spaces and none of = \ ` ". A disabled one holds no
    ''' error.
    ''' </summary>
    Private Sub checkPasswords(sender As Object, e As EventArgs)
        ' An empty password passes. The pattern rejects any whitespace, "=", backslash, backtick
        ' or double quote anywhere in the text.
        Dim isPassword As Boolean = Not sender.Enabled OrElse (sender.Text.Length <= 32 AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(sender.Text, "[\s=\\`""]"))
        setErrorProvider(ErrorProvider1, sender, If(isPassword, "", "Invalid password" & vbCrLf & "At most 32 characters, without spaces or = \ ` """))
    End Sub

    Private Sub checkEmptyText(sender As Object, e As EventArgs)
        ' A box holding only spaces counts as empty.
        setErrorProvider(ErrorProvider1, sender, If(sender.Text.Trim() = "", "This field cannot be empty", ""))
    End Sub

    ''' <summary>
    ''' The two probes' serial numbers differ when both are set.
    ''' </summary>
    Private Sub checkSameText(sender As Object, e As EventArgs)
        ' The comparison is exact and case-sensitive, and only the sender is marked. For example,
        ' typing "X1" into B while A holds "X1" flags B; changing A afterwards clears B's message
        ' through the loop below.
        If Probe_A_Serial_Number.Text <> "" AndAlso Probe_A_Serial_Number.Text = Probe_B_Serial_Number.Text Then
            setErrorProvider(ErrorProvider1, sender, sameSerialMsg)
        Else
            For Each box As TextBox In {Probe_A_Serial_Number, Probe_B_Serial_Number}
                If ErrorProvider1.GetError(box) = sameSerialMsg Then setErrorProvider(ErrorProvider1, box, "")
            Next
        End If
    End Sub

    ''' <summary>
    ''' The fixed network settings, as NetworkResult codes: 0 fine (or not FIXED), 2 the address,
    ''' mask or gateway empty, 3 one of them not an IPv4 address, 1 the gateway off the address's
    ''' segment by the mask.
    ''' </summary>
    Private Function flagIPFixed() As Integer
        Dim fields() As String = {IP_Address.Text.Trim(), IP_Mask.Text.Trim(), IP_Gateway.Text.Trim()}
        ' The method is tested after the fields are read, so any other method returns 0 whatever
        ' the three boxes hold.
        If IP_Address_Method.Text <> "FIXED" Then Return 0
        ' The checks run in order: an empty field returns 2 before the format is looked at, and a
        ' bad format returns 3 before the segments are compared.
        If fields.Any(Function(f) f = "") Then Return 2
        If Not fields.All(AddressOf isIPv4) Then Return 3
        Dim mask As Long = ipValue(fields(1))
        If (ipValue(fields(0)) And mask) <> (ipValue(fields(2)) And mask) Then Return 1
        Return 0
    End Function

    Private Function ipValue(address As String) As Long
        Return address.Split("."c).Aggregate(0L, Function(sum, part) sum * 256 + CLng(part))
    End Function

End Class
