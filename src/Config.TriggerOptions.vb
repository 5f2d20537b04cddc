Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The model letters tell the relay frame: the r models (3r, 3vr) carry relays 2 to 4 and show
    ''' them with their latching frame; every other model shows relay 1 only.
    ''' </summary>
    Private Sub modelRelays(sender As Object, e As EventArgs) _
        Handles rdNorreLor3.CheckedChanged, rdNorreLor3E.CheckedChanged, rdNorreLor3V.CheckedChanged, rdNorreLor3R.CheckedChanged,
                rdNorreLor3VR.CheckedChanged, rdNorreLor3LV.CheckedChanged, rdNorreLorVFD.CheckedChanged, rd14Channels.CheckedChanged
        ' The radio being unticked raises this too; only the one ticked decides.
        If Not sender.Checked Then Exit Sub
        Dim hasRelays As Boolean = rdNorreLor3R.Checked OrElse rdNorreLor3VR.Checked
        showFirstRelay(Not hasRelays, hasRelays)
    End Sub

    ''' <summary>
    ''' Over enables the channel's level threshold and hysteresis, Under its low threshold, Inrush
    ''' its inrush amps and cycles. A box disabled with its channel's events leaves them disabled.
    ''' </summary>
    Private Sub currentEventThresholds(sender As Object, e As EventArgs) _
        Handles Over_Phase_Events.CheckedChanged, Under_Phase_Events.CheckedChanged, Inrush_Phase_Events.CheckedChanged,
                Over_Neutral_Events.CheckedChanged, Under_Neutral_Events.CheckedChanged, Inrush_Neutral_Events.CheckedChanged,
                Over_Earth_Events.CheckedChanged, Under_Earth_Events.CheckedChanged, Inrush_Earth_Events.CheckedChanged,
                Over_I6_Events.CheckedChanged, Under_I6_Events.CheckedChanged, Inrush_I6_Events.CheckedChanged,
                Over_I7_Events.CheckedChanged, Under_I7_Events.CheckedChanged, Inrush_I7_Events.CheckedChanged,
                Over_I8_Events.CheckedChanged, Under_I8_Events.CheckedChanged, Inrush_I8_Events.CheckedChanged,
                Over_I9_Events.CheckedChanged, Under_I9_Events.CheckedChanged, Inrush_I9_Events.CheckedChanged,
                Over_I10_Events.CheckedChanged, Under_I10_Events.CheckedChanged, Inrush_I10_Events.CheckedChanged,
                Over_I11_Events.CheckedChanged, Under_I11_Events.CheckedChanged, Inrush_I11_Events.CheckedChanged,
                Over_I12_Events.CheckedChanged, Under_I12_Events.CheckedChanged, Inrush_I12_Events.CheckedChanged,
                Over_I13_Events.CheckedChanged, Under_I13_Events.CheckedChanged, Inrush_I13_Events.CheckedChanged,
                Over_I14_Events.CheckedChanged, Under_I14_Events.CheckedChanged, Inrush_I14_Events.CheckedChanged

        ' "Over_I7_Events" governs Current_I7_*, "Over_Phase_Events" Phase_Current_*; the fields
        ' sit in the same group box as the sender.
        Dim parts() As String = Split(sender.name, "_")
        Dim prefix As String = If(parts(1).StartsWith("I"), "Current_" & parts(1), parts(1) & "_Current") & "_"
        Dim fields() As String = {}
        Select Case parts(0)
            Case "Over"
                fields = {"Level_Threshold_In_Amps", "Level_Hysteresis_In_Amps"}
            Case "Under"
                fields = {"Low_Threshold_In_Amps"}
            Case "Inrush"
                fields = {"Inrush_Threshold_In_Amps", "Inrush_Threshold_In_Cycles"}
        End Select
        For Each field As String In fields
            sender.Parent.Controls(prefix & field).Enabled = sender.Checked AndAlso sender.Enabled
        Next
    End Sub

    ''' <summary>
    ''' A relay module parameter other than OFF (index 0) enables the fields of its relay's tab:
    ''' threshold, hysteresis, trigger condition, latching and normal state.
    ''' </summary>
    Private Sub relayModuleParameter(sender As Object, e As EventArgs) _
        Handles RM8_P1_R01_Parameter.SelectedIndexChanged, RM8_P1_R02_Parameter.SelectedIndexChanged, RM8_P1_R03_Parameter.SelectedIndexChanged,
                RM8_P1_R04_Parameter.SelectedIndexChanged, RM8_P1_R05_Parameter.SelectedIndexChanged, RM8_P1_R06_Parameter.SelectedIndexChanged,
                RM8_P1_R07_Parameter.SelectedIndexChanged, RM8_P1_R08_Parameter.SelectedIndexChanged
        For Each ctrl As Control In sender.Parent.Controls
            If Not ctrl.Name.EndsWith("_Parameter") Then ctrl.Enabled = sender.SelectedIndex > 0
        Next
    End Sub

    ''' <summary>
    ''' Converts the probe temperature thresholds (index 0 Deg C, 1 Deg F) and marks them for the
    ''' user; selectTab gives them back their colour. The hysteresis is a difference, so it takes no
    ''' offset. The first choice has nothing to convert from.
    ''' </summary>
    Private Sub Temperature_Unit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Temperature_Unit.SelectedIndexChanged
        Static lastUnit As Integer = -1
        Dim boxes() As TextBox = {Probe_A_Overtemperature_Threshold_in_Deg_C, Probe_A_Undertemperature_Threshold_in_Deg_C, Probe_A_Temperature_Event_Hysteresis_in_Deg_C,
                                  Probe_B_Overtemperature_Threshold_in_Deg_C, Probe_B_Undertemperature_Threshold_in_Deg_C, Probe_B_Temperature_Event_Hysteresis_in_Deg_C}
        Dim unit As Integer = Temperature_Unit.SelectedIndex
        If lastUnit <> -1 AndAlso unit <> -1 AndAlso unit <> lastUnit Then
            For i As Integer = 0 To UBound(boxes)
                Dim text As String = changeDecimalPoint(boxes(i).Text, decpoint)
                If IsNumeric(text) Then
                    Dim offset As Decimal = If(i Mod 3 = 2, 0, 32)
                    Dim value As Decimal = CDec(text)
                    value = If(unit = 1, value * 9 / 5 + offset, (value - offset) * 5 / 9)
                    boxes(i).Text = changeDecimalPoint(Math.Round(value, 1).ToString(), decpoint)
                End If
            Next
            changeBackcolorTextbox(True, boxes)
        End If
        lastUnit = unit
    End Sub

    ''' <summary>
    ''' The snapshot trigger hour is the hour of the periodic snapshots, so it is offered only while
    ''' an interval (not OFF, index 0) is chosen.
    ''' </summary>
    Private Sub Waveform_Snapshot_Interval_In_Hours_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Waveform_Snapshot_Interval_In_Hours.SelectedIndexChanged
        enable_disable_Obj(Waveform_Snapshot_Interval_In_Hours.SelectedIndex > 0, Snapshot_Trigger_Hour, Label66)
    End Sub

    ''' <summary>
    ''' Lifts the lower limit (50 V, as setFieldLists gives it) of the impulse threshold's check
    ''' while ticked, and checks the threshold again.
    ''' </summary>
    Private Sub HF_Impulse_No_Lower_Threshold_Limit_CheckedChanged(sender As Object, e As EventArgs) Handles HF_Impulse_No_Lower_Threshold_Limit.CheckedChanged
        Dim limit As Limits = Array.Find(numericTextBox, Function(f) f.myBox Is HF_Impulse_Threshold_in_Volts)
        limit.minValue = If(HF_Impulse_No_Lower_Threshold_Limit.Checked, 0, 50)
        checkNumericTextboxes(HF_Impulse_Threshold_in_Volts, EventArgs.Empty)
    End Sub

End Class
