Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while a calibration setting is copied from one of its two places to the other, so the
    ''' copy does not come back to the place being typed in.
    ''' </summary>
    Private joiningCalibration As Boolean

    ''' <summary>
    ''' The transformer types, one per channel that has one: I1 (the I1-I3 set), I4 (neutral), I5
    ''' (earth), I6 to I14.
    ''' </summary>
    Private transformerTypes() As ComboBox

    ''' <summary>
    ''' AN1 to AN3 units, as Analog_4_Channel_Unit_TextChanged does for AN4: the trend
    ''' labels follow the converted unit, and a pair's labels show only while both channels of the
    ''' pair resolve to one unit.
    ''' </summary>
    Private Sub Analog_Channel_Unit_TextChanged(sender As Object, e As EventArgs) _
        Handles AN1_E_Channel_Unit.TextChanged, AN2_E_Channel_Unit.TextChanged, AN3_E_Channel_Unit.TextChanged,
                AN1_E_Channel_Unit.LostFocus, AN2_E_Channel_Unit.LostFocus, AN3_E_Channel_Unit.LostFocus

        If Not sender.Focused AndAlso sender.Items.IndexOf(sender.Text) = -1 Then sender.Items.Add(sender.Text)

        Select Case sender.name
            Case "AN1_E_Channel_Unit"
                lbAN1unit.Text = assignUnits(sender.Text)
                lbAN1unit2.Text = lbAN1unit.Text
                showPairUnit(lbAN1unit, lbAN2unit, lbDip12, lbSwell12, lbHyst12)
            Case "AN2_E_Channel_Unit"
                lbAN2unit.Text = assignUnits(sender.Text)
                lbAN2unit2.Text = lbAN2unit.Text
                showPairUnit(lbAN1unit, lbAN2unit, lbDip12, lbSwell12, lbHyst12)
            Case "AN3_E_Channel_Unit"
                lbAN3unit.Text = assignUnits(sender.Text)
                showPairUnit(lbAN3unit, lbAN4unit, lbDip34, lbSwell34, lbHyst34)
        End Select
    End Sub

    ''' <summary>
    ''' The pair's labels take the unit and show when both channels' labels hold the same unit, and
    ''' hide otherwise.
    ''' </summary>
    Private Sub showPairUnit(first As Label, second As Label, ParamArray pairLabels() As Label)
        For Each lb As Label In pairLabels
            If first.Text = second.Text Then lb.Text = first.Text
            lb.Visible = first.Text = second.Text
        Next
    End Sub

    ''' <summary>
    ''' Each AN8 channel's unit is shown beside its dip and swell thresholds (the two labels the
    ''' Enable_AN8DASHn_Recording case enables with them).
    ''' </summary>
    Private Sub AN8_Channel_Unit_TextChanged(sender As Object, e As EventArgs) _
        Handles AN8DASH1_Channel_Unit.TextChanged, AN8DASH2_Channel_Unit.TextChanged, AN8DASH3_Channel_Unit.TextChanged, AN8DASH4_Channel_Unit.TextChanged,
                AN8DASH5_Channel_Unit.TextChanged, AN8DASH6_Channel_Unit.TextChanged, AN8DASH7_Channel_Unit.TextChanged, AN8DASH8_Channel_Unit.TextChanged

        Dim units() As TextBox = {AN8DASH1_Channel_Unit, AN8DASH2_Channel_Unit, AN8DASH3_Channel_Unit, AN8DASH4_Channel_Unit, AN8DASH5_Channel_Unit, AN8DASH6_Channel_Unit, AN8DASH7_Channel_Unit, AN8DASH8_Channel_Unit}
        ' Two labels per channel, dip then swell, in channel order.
        Dim unitLabels() As Label = {Label320, Label321, Label322, Label323, Label325, Label326, Label328, Label329, Label332, Label333, Label335, Label336, Label339, Label340, Label344, Label345}
        Dim idx As Integer = Array.IndexOf(units, sender)
        unitLabels(2 * idx).Text = assignUnits(sender.Text)
        unitLabels(2 * idx + 1).Text = unitLabels(2 * idx).Text
    End Sub

    ''' <summary>
    ''' A setting shown on two pages (X, and X2 on the VFD page; the network settings there too)
    ''' keeps both copies equal, whichever is changed. The copy is set only when it differs, so its
    ''' own event ends the exchange.
    ''' </summary>
    Private Sub Two_Page_Setting_TextChanged(sender As Object, e As EventArgs) _
        Handles AN1_E_Channel_Name.TextChanged, AN2_E_Channel_Name.TextChanged, AN3_E_Channel_Name.TextChanged,
                AN1_E_Channel_Ratio.TextChanged, AN2_E_Channel_Ratio.TextChanged, AN3_E_Channel_Ratio.TextChanged,
                Current_Transformer_Ratio.TextChanged, Current_I6_Transformer_Ratio.TextChanged, Current_I7_Transformer_Ratio.TextChanged,
                Current_I8_Transformer_Ratio.TextChanged, Current_I9_Transformer_Ratio.TextChanged, Current_I10_Transformer_Ratio.TextChanged,
                Current_I11_Transformer_Ratio.TextChanged, Current_I12_Transformer_Ratio.TextChanged, Current_I13_Transformer_Ratio.TextChanged,
                Current_I14_Transformer_Ratio.TextChanged,
                AN1_E_Channel_Name2.TextChanged, AN2_E_Channel_Name2.TextChanged, AN3_E_Channel_Name2.TextChanged,
                AN1_E_Channel_Ratio2.TextChanged, AN2_E_Channel_Ratio2.TextChanged, AN3_E_Channel_Ratio2.TextChanged,
                Current_Transformer_Ratio2.TextChanged, Current_I6_Transformer_Ratio2.TextChanged, Current_I7_Transformer_Ratio2.TextChanged,
                Current_I8_Transformer_Ratio2.TextChanged, Current_I9_Transformer_Ratio2.TextChanged, Current_I10_Transformer_Ratio2.TextChanged,
                Current_I11_Transformer_Ratio2.TextChanged, Current_I12_Transformer_Ratio2.TextChanged, Current_I13_Transformer_Ratio2.TextChanged,
                Current_I14_Transformer_Ratio2.TextChanged,
                IP_Address_Method.SelectedIndexChanged, IP_Address.TextChanged, IP_Mask.TextChanged, IP_Gateway.TextChanged, IP_DNS1.TextChanged, IP_DNS2.TextChanged,
                IP_Address_Method2.SelectedIndexChanged, IP_Address2.TextChanged, IP_Mask2.TextChanged, IP_Gateway2.TextChanged, IP_DNS12.TextChanged, IP_DNS22.TextChanged

        ' Parallel: each entry of firstCopy is shown again at the same index of secondCopy.
        Dim firstCopy() As Control = {AN1_E_Channel_Name, AN2_E_Channel_Name, AN3_E_Channel_Name, AN1_E_Channel_Ratio, AN2_E_Channel_Ratio, AN3_E_Channel_Ratio,
            Current_Transformer_Ratio, Current_I6_Transformer_Ratio, Current_I7_Transformer_Ratio, Current_I8_Transformer_Ratio, Current_I9_Transformer_Ratio,
            Current_I10_Transformer_Ratio, Current_I11_Transformer_Ratio, Current_I12_Transformer_Ratio, Current_I13_Transformer_Ratio, Current_I14_Transformer_Ratio,
            IP_Address_Method, IP_Address, IP_Mask, IP_Gateway, IP_DNS1, IP_DNS2}
        Dim secondCopy() As Control = {AN1_E_Channel_Name2, AN2_E_Channel_Name2, AN3_E_Channel_Name2, AN1_E_Channel_Ratio2, AN2_E_Channel_Ratio2, AN3_E_Channel_Ratio2,
            Current_Transformer_Ratio2, Current_I6_Transformer_Ratio2, Current_I7_Transformer_Ratio2, Current_I8_Transformer_Ratio2, Current_I9_Transformer_Ratio2,
            Current_I10_Transformer_Ratio2, Current_I11_Transformer_Ratio2, Current_I12_Transformer_Ratio2, Current_I13_Transformer_Ratio2, Current_I14_Transformer_Ratio2,
            IP_Address_Method2, IP_Address2, IP_Mask2, IP_Gateway2, IP_DNS12, IP_DNS22}
        Dim idx As Integer = Array.IndexOf(firstCopy, sender)
        Dim other As Object = If(idx >= 0, secondCopy(idx), firstCopy(Array.IndexOf(secondCopy, sender)))
        If TypeOf sender Is ComboBox Then
            If other.SelectedIndex <> sender.SelectedIndex Then other.SelectedIndex = sender.SelectedIndex
        ElseIf other.Text <> sender.Text Then
            other.Text = sender.Text
        End If
    End Sub

    ''' <summary>
    ''' In dual voltage the voltage 2 ratios follow the I1-I3 and neutral ratios, as the
    ''' Dual_Voltage_Mode case copies them when it is ticked.
    ''' </summary>
    Private Sub Dual_Voltage_Ratio_TextChanged(sender As Object, e As EventArgs) _
        Handles Current_Transformer_Ratio.TextChanged, Neutral_Current_Transformer_Ratio.TextChanged

        If Not Dual_Voltage_Mode.Checked Then Exit Sub
        If sender Is Current_Transformer_Ratio Then
            DVRatio.Text = sender.Text
        Else
            DVNRatio.Text = sender.Text
        End If
    End Sub

    ''' <summary>
    ''' In dual voltage, DV1Range follows Current_Range and DV2Range Secondary_Current_Range; at
    ''' index 2 (per channel) each takes its channel's own range, I1's and I4's.
    ''' </summary>
    Private Sub Current_Range_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles Current_Range.SelectedIndexChanged, Secondary_Current_Range.SelectedIndexChanged, Current_I1_Range.SelectedIndexChanged, Current_I4_Range.SelectedIndexChanged

        If Not Dual_Voltage_Mode.Checked Then Exit Sub
        DV1Range.SelectedIndex = If(Current_Range.SelectedIndex = 2, Current_I1_Range.SelectedIndex, Current_Range.SelectedIndex)
        DV2Range.SelectedIndex = If(Secondary_Current_Range.SelectedIndex = 2, Current_I4_Range.SelectedIndex, Secondary_Current_Range.SelectedIndex)
    End Sub

    ''' <summary>
    ''' A DC sensor on I1-I2 (DCCurrSensor) or I3-I4 (DCCurrSensor34) sets its channels' range (the
    ''' I1 or I4 range) to its own and holds it there; with None, or the sensor list disabled, the
    ''' range is free again.
    ''' </summary>
    Private Sub DCCurrSensor_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles DCCurrSensor.SelectedIndexChanged, DCCurrSensor.EnabledChanged, DCCurrSensor34.SelectedIndexChanged, DCCurrSensor34.EnabledChanged

        Dim range As ComboBox = If(sender Is DCCurrSensor, Current_I1_Range, Current_I4_Range)
        Dim isDC As Boolean = sender.Enabled AndAlso sender.SelectedIndex > 0
        ' "DC 10 A" gives the range "10 A".
        If isDC Then range.SelectedItem = Replace(sender.SelectedItem, "DC ", "")
        range.Enabled = Not isDC
    End Sub

    ''' <summary>
    ''' A channel's CT model list and ratio apply only while its transformer type is a CT (CT or
    ''' CTV); the typed ratio applies only to a CT of no listed model (None), a listed model
    ''' bringing its own. The ratios the VFD model takes on its own page stay disabled there.
    ''' </summary>
    Private Sub Current_Transformer_Type_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles Current_I1_Transformer_Type.SelectedIndexChanged, Current_I4_Transformer_Type.SelectedIndexChanged, Current_I5_Transformer_Type.SelectedIndexChanged,
                Current_I6_Transformer_Type.SelectedIndexChanged, Current_I7_Transformer_Type.SelectedIndexChanged, Current_I8_Transformer_Type.SelectedIndexChanged,
                Current_I9_Transformer_Type.SelectedIndexChanged, Current_I10_Transformer_Type.SelectedIndexChanged, Current_I11_Transformer_Type.SelectedIndexChanged,
                Current_I12_Transformer_Type.SelectedIndexChanged, Current_I13_Transformer_Type.SelectedIndexChanged, Current_I14_Transformer_Type.SelectedIndexChanged,
                CT_TypeA.SelectedIndexChanged, CT_TypeB.SelectedIndexChanged, CT_TypeC.SelectedIndexChanged, CT_TypeD.SelectedIndexChanged, CT_TypeE.SelectedIndexChanged,
                CT_TypeF.SelectedIndexChanged, CT_Type9.SelectedIndexChanged, CT_Type10.SelectedIndexChanged, CT_Type11.SelectedIndexChanged, CT_Type12.SelectedIndexChanged,
                CT_Type13.SelectedIndexChanged, CT_Type14.SelectedIndexChanged

        ' Parallel with transformerTypes. CT_TypeA to CT_TypeF belong to the six types of the I1-I8 page.
        Dim models() As ComboBox = {CT_TypeA, CT_TypeB, CT_TypeC, CT_TypeD, CT_TypeE, CT_TypeF, CT_Type9, CT_Type10, CT_Type11, CT_Type12, CT_Type13, CT_Type14}
        Dim ratios() As TextBox = {Current_Transformer_Ratio, Neutral_Current_Transformer_Ratio, Earth_Current_Transformer_Ratio, Current_I6_Transformer_Ratio, Current_I7_Transformer_Ratio, Current_I8_Transformer_Ratio,
            Current_I9_Transformer_Ratio, Current_I10_Transformer_Ratio, Current_I11_Transformer_Ratio, Current_I12_Transformer_Ratio, Current_I13_Transformer_Ratio, Current_I14_Transformer_Ratio}
        Dim idx As Integer = Math.Max(Array.IndexOf(transformerTypes, sender), Array.IndexOf(models, sender))
        Dim isCT As Boolean = transformerTypes(idx).Text.StartsWith("CT")
        models(idx).Enabled = isCT
        ' I6 to I14 (idx 3 and up) are among the ratios the rdNorreLorVFD case disables.
        ratios(idx).Enabled = isCT AndAlso models(idx).SelectedIndex <= 0 AndAlso Not (idx >= 3 AndAlso rdNorreLorVFD.Checked)
    End Sub

    ''' <summary>
    ''' A channel connected to a voltage terminal (L1, L2, L3 or N) is read through a sensor with a
    ''' voltage output: its transformer type becomes CTV and stays so until it is moved to a current
    ''' terminal. I2 and I3 share I1's type, which is held while any of the three is on a voltage
    ''' terminal.
    ''' </summary>
    Private Sub Current_Input_Connected_To_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles Current_I1_Input_Connected_To.SelectedIndexChanged, Current_I2_Input_Connected_To.SelectedIndexChanged, Current_I3_Input_Connected_To.SelectedIndexChanged,
                Current_I4_Input_Connected_To.SelectedIndexChanged, Current_I5_Input_Connected_To.SelectedIndexChanged, Current_I6_Input_Connected_To.SelectedIndexChanged,
                Current_I7_Input_Connected_To.SelectedIndexChanged, Current_I8_Input_Connected_To.SelectedIndexChanged, Current_I9_Input_Connected_To.SelectedIndexChanged,
                Current_I10_Input_Connected_To.SelectedIndexChanged, Current_I11_Input_Connected_To.SelectedIndexChanged, Current_I12_Input_Connected_To.SelectedIndexChanged,
                Current_I13_Input_Connected_To.SelectedIndexChanged, Current_I14_Input_Connected_To.SelectedIndexChanged

        Dim inputs() As ComboBox = {Current_I1_Input_Connected_To, Current_I2_Input_Connected_To, Current_I3_Input_Connected_To, Current_I4_Input_Connected_To, Current_I5_Input_Connected_To,
            Current_I6_Input_Connected_To, Current_I7_Input_Connected_To, Current_I8_Input_Connected_To, Current_I9_Input_Connected_To, Current_I10_Input_Connected_To,
            Current_I11_Input_Connected_To, Current_I12_Input_Connected_To, Current_I13_Input_Connected_To, Current_I14_Input_Connected_To}
        Dim k As Integer = Array.IndexOf(inputs, sender)
        ' I1 to I3 (k 0 to 2) share type 0; I4 to I14 have their own from type 1 on.
        Dim first As Integer = If(k <= 2, 0, k)
        Dim last As Integer = If(k <= 2, 2, k)
        Dim onVoltage As Boolean = False
        For j As Integer = first To last
            ' The voltage terminals are the first four items, before "I1 (1,2)".
            If inputs(j).SelectedIndex >= 0 AndAlso inputs(j).SelectedIndex < 4 Then onVoltage = True
        Next
        Dim type As ComboBox = transformerTypes(Math.Max(0, k - 2))
        If onVoltage Then type.SelectedItem = "CTV"
        type.Enabled = Not onVoltage
    End Sub

    ''' <summary>
    ''' The calibration page's module type, serial and channel of I1 to I8 and the channel page's
    ''' Current_In_calibration_SN are one setting, held there as "serial,module,channel" (e.g.
    ''' "E3001234,CT module,2"; empty with no serial and no module). A bare serial typed on the
    ''' channel page sets the serial alone.
    ''' </summary>
    Private Sub Calibration_Changed(sender As Object, e As EventArgs) _
        Handles I1SN.TextChanged, I2SN.TextChanged, I3SN.TextChanged, I4SN.TextChanged, I5SN.TextChanged, I6SN.TextChanged, I7SN.TextChanged, I8SN.TextChanged,
                I1Mod.SelectedIndexChanged, I2Mod.SelectedIndexChanged, I3Mod.SelectedIndexChanged, I4Mod.SelectedIndexChanged,
                I5Mod.SelectedIndexChanged, I6Mod.SelectedIndexChanged, I7Mod.SelectedIndexChanged, I8Mod.SelectedIndexChanged,
                I1Ch.SelectedIndexChanged, I2Ch.SelectedIndexChanged, I3Ch.SelectedIndexChanged, I4Ch.SelectedIndexChanged,
                I5Ch.SelectedIndexChanged, I6Ch.SelectedIndexChanged, I7Ch.SelectedIndexChanged, I8Ch.SelectedIndexChanged,
                Current_I1_calibration_SN.TextChanged, Current_I2_calibration_SN.TextChanged, Current_I3_calibration_SN.TextChanged, Current_I4_calibration_SN.TextChanged,
                Current_I5_calibration_SN.TextChanged, Current_I6_calibration_SN.TextChanged, Current_I7_calibration_SN.TextChanged, Current_I8_calibration_SN.TextChanged

        If joiningCalibration Then Exit Sub
        ' Parallel with SNTbox and moduleCbox.
        Dim channelSN() As TextBox = {Current_I1_calibration_SN, Current_I2_calibration_SN, Current_I3_calibration_SN, Current_I4_calibration_SN,
            Current_I5_calibration_SN, Current_I6_calibration_SN, Current_I7_calibration_SN, Current_I8_calibration_SN}
        Dim moduleCh() As ComboBox = {I1Ch, I2Ch, I3Ch, I4Ch, I5Ch, I6Ch, I7Ch, I8Ch}
        ' The first digit of every sender's name is its channel: I3SN, I3Mod, I3Ch, Current_I3_calibration_SN.
        Dim idx As Integer = CInt(System.Text.RegularExpressions.Regex.Match(sender.name, "\d").Value) - 1

        joiningCalibration = True
        If sender Is channelSN(idx) Then
            Dim parts() As String = sender.Text.Split(","c)
            SNTbox(idx).Text = parts(0)
            If parts.Length >= 3 Then
                moduleCbox(idx).SelectedIndex = Math.Max(0, moduleCbox(idx).Items.IndexOf(parts(1)))
                moduleCh(idx).SelectedIndex = moduleCh(idx).Items.IndexOf(parts(2))
            End If
        ElseIf SNTbox(idx).Text = "" AndAlso moduleCbox(idx).SelectedIndex <= 0 Then
            channelSN(idx).Text = ""
        Else
            channelSN(idx).Text = SNTbox(idx).Text & "," & moduleCbox(idx).Text & "," & moduleCh(idx).Text
        End If
        joiningCalibration = False
    End Sub

    ''' <summary>
    ''' A module serial has the probe serials' form (ENV_Probes_Serial_Number_Leave): "E"
    ''' followed by 7 digits. An empty serial is allowed, and hidden fields are never flagged.
    ''' </summary>
    Private Sub Calibration_SN_Leave(sender As Object, e As EventArgs) _
        Handles I1SN.Leave, I2SN.Leave, I3SN.Leave, I4SN.Leave, I5SN.Leave, I6SN.Leave, I7SN.Leave, I8SN.Leave

        Dim quoteMark As String = """"
        setErrorProvider(ErrorProvider1, sender, "")
        If Not checkSerial(sender, 8, "E") And sender.text.length > 0 And sender.visible = True Then
            setErrorProvider(ErrorProvider1, sender, "Invalid Serial Number" + vbCrLf + "Serial number format is " + quoteMark + "E" + quoteMark + " followed by 7 digits, (e.g. E3001234)")
        End If
    End Sub

    ''' <summary>
    ''' The AN1-AN2 differential channel's name and recording apply only in differential measurement;
    ''' single ended turns its recording off.
    ''' </summary>
    Private Sub AN1_and_AN2_Measurement_Mode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles AN1_and_AN2_Measurement_Mode.SelectedIndexChanged
        Dim differential As Boolean = AN1_and_AN2_Measurement_Mode.SelectedItem = "Differential"
        enable_disable_Obj(differential, AN1_AN2_Channel_Name, Record_AN1_AN2_Differential_Channel, lbAN1_AN2_Channel_Name, lbRecord_AN1_AN2_Differential_Channel)
        If Not differential Then Record_AN1_AN2_Differential_Channel.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' setAnalogEvents skips a pair's unit and recording checks only in energy mode. Leaving energy
    ''' mode (by the user, not while a setup is read) checks the pair's events that are on again.
    ''' </summary>
    Private Sub Energy_Mode_CheckedChanged(sender As Object, e As EventArgs) Handles AN1xAN2_Energy_Mode.CheckedChanged, AN3xAN4_Energy_Mode.CheckedChanged
        If sender.Checked OrElse openSetup Then Exit Sub
        If sender Is AN1xAN2_Energy_Mode Then
            setAnalogEvents(AN1_AN2_Dip_Events, e)
            setAnalogEvents(AN1_AN2_Swell_Events, e)
        Else
            setAnalogEvents(AN3_AN4_Dip_Events, e)
            setAnalogEvents(AN3_AN4_Swell_Events, e)
        End If
    End Sub

    ''' <summary>
    ''' In a Wye configuration the phase-to-phase voltage is the phase-to-neutral one times sqrt(3).
    ''' Clicking one of the two fills it from the other, unless it already agrees within 1% (230 and
    ''' 400 are kept).
    ''' </summary>
    Private Sub Nominal_Voltage_Click(sender As Object, e As EventArgs) Handles Nominal_Phase_To_Neutral_Voltage.Click, Nominal_Phase_To_Phase_Voltage.Click
        Dim other As TextBox = If(sender Is Nominal_Phase_To_Phase_Voltage, Nominal_Phase_To_Neutral_Voltage, Nominal_Phase_To_Phase_Voltage)
        If Power_Configuration.SelectedItem <> "Wye" OrElse Not IsNumeric(other.Text) Then Exit Sub
        Dim value As Double = CDbl(other.Text) * If(sender Is Nominal_Phase_To_Phase_Voltage, Math.Sqrt(3), 1 / Math.Sqrt(3))
        If Not IsNumeric(sender.Text) OrElse Math.Abs(CDbl(sender.Text) - value) > value / 100 Then sender.Text = CStr(Math.Round(value))
    End Sub

End Class
