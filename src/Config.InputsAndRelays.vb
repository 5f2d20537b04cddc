' Keeps the input and relay sections of the configuration form consistent as the user edits them.
' Unit changes on the fourth analog channel are copied to each of its unit labels, and to the
' shared AN3-AN4 labels when both channels agree. Differential event selectors are sent back to
' their first item when the paired channels are not both recording or their units differ, unless
' that pair's energy mode is checked. Event checkboxes and selectors pass an enabled flag to the
' matching relay-trigger control through setTag, while helper routines walk the panels inside
' gbRelay to clear, show or hide relay checkboxes.
Imports System.Runtime.InteropServices
Partial Public Class Config
    Inherits Form


    ''' <summary>
    ''' Runs on every keystroke and again when the box loses focus, so the text is added to the list
    ''' only on the unfocused pass, and the IndexOf test of -1 stops the same unit being added
    ''' twice.
    ''' </summary>
    Private Sub Analog_4_Channel_Unit_TextChanged(sender As Object, e As EventArgs) Handles AN4_E_Channel_Unit.TextChanged, AN4_E_Channel_Unit.LostFocus

        ' Free text typed into the unit box is added to the list, once the box is left, so it can
        ' be selected again later.
        If Not AN4_E_Channel_Unit.Focused AndAlso AN4_E_Channel_Unit.Items.IndexOf(AN4_E_Channel_Unit.Text) = -1 Then AN4_E_Channel_Unit.Items.Add(AN4_E_Channel_Unit.Text)

        ' The label text comes from assignUnits and is copied to every AN4 label, so all of them
        ' show the same string.
        lbAN4unit.Text = assignUnits(AN4_E_Channel_Unit.Text)
        lbAN4unit2.Text = lbAN4unit.Text
        lbAN4unitDip.Text = lbAN4unit.Text
        lbAN4unitSwell.Text = lbAN4unit.Text
        lbAN4unitHyst.Text = lbAN4unit.Text

        ' The combined AN3-AN4 dip, swell and hysteresis labels appear only when both channels
        ' show the same unit, for example AN3 "V" with AN4 "A" hides all three; the test relies on
        ' lbAN3unit already holding AN3's current unit.
        If lbAN3unit.Text = lbAN4unit.Text Then
            lbDip34.Text = lbAN4unit.Text
            lbDip34.Visible = True
            lbSwell34.Text = lbAN4unit.Text
            lbSwell34.Visible = True
            lbHyst34.Text = lbAN4unit.Text
            lbHyst34.Visible = True
        Else
            lbDip34.Visible = False
            lbSwell34.Visible = False
            lbHyst34.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Index 1 is the on position of each differential selector; the checks below run only for that
    ''' choice and are skipped entirely when the pair's energy mode box is checked.
    ''' </summary>
    Private Sub setAnalogEvents(sender As Object, e As EventArgs) _
        Handles Record_AN1_AN2_Differential_Channel.SelectedIndexChanged, AN1_AN2_Swell_Events.SelectedIndexChanged,
        AN1_AN2_Dip_Events.SelectedIndexChanged, Record_AN3_AN4_Differential_Channel.SelectedIndexChanged, AN3_AN4_Swell_Events.SelectedIndexChanged, AN3_AN4_Dip_Events.SelectedIndexChanged

        If sender.SelectedIndex = 1 Then '+ Enabling events just in case dif combination is selected. Validation will be done only if event is on.
            If sender.name.contains("AN1_AN2") And Not AN1xAN2_Energy_Mode.Checked Then
                ' For AN1-AN2 the unit comparison applies when neither recording is OFF; if either
                ' one is OFF, the next branch resets the selector instead.
                If Record_AN1_E_Channel.SelectedItem <> "OFF" AndAlso Record_AN2_E_Channel.SelectedItem <> "OFF" AndAlso AN1_E_Channel_Unit.Text <> AN2_E_Channel_Unit.Text Then
                    ' Resetting the index raises SelectedIndexChanged again, so checkRelays, which
                    ' handles the same selectors, also sees index 0 and disables the related relay
                    ' trigger.
                    sender.SelectedIndex = 0
                    MessageBox.Show("AN1 and AN2 units must be the same in order to enable AN1-AN2 events" & vbNewLine & "Please go to Analog/Digital inputs and change Analog AN1/AN2 channel units accordingly", "Analog triggering", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf Record_AN1_E_Channel.SelectedItem = "OFF" OrElse Record_AN2_E_Channel.SelectedItem = "OFF" Then
                    sender.SelectedIndex = 0
                    MessageBox.Show("AN1 and AN2 recordings must be turned ON to enable AN1-AN2 events" & vbNewLine & "Please go to Analog/Digital inputs and turn recordings ON", "Analog triggering", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            ElseIf sender.name.contains("AN3_AN4") And Not AN3xAN4_Energy_Mode.Checked Then
                ' For AN3-AN4 the unit comparison applies only when both recordings read exactly
                ' "ON"; either one being OFF falls to the next branch.
                If Record_AN3_E_Channel.SelectedItem = "ON" AndAlso Record_AN4_E_Channel.SelectedItem = "ON" AndAlso AN3_E_Channel_Unit.Text <> AN4_E_Channel_Unit.Text Then
                    sender.SelectedIndex = 0
                    MessageBox.Show("AN3 and AN4 units must be the same in order to enable AN3-AN4 events" & vbNewLine & "Please go to Analog/Digital inputs and change Analog AN3/AN4 channel units accordingly", "Analog triggering", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf Record_AN3_E_Channel.SelectedItem = "OFF" OrElse Record_AN4_E_Channel.SelectedItem = "OFF" Then
                    sender.SelectedIndex = 0
                    MessageBox.Show("AN3 and AN4 recordings must be turned ON to enable AN1-AN2 events" & vbNewLine & "Please go to Analog/Digital inputs and turn recordings ON", "Analog triggering", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
        End If
    End Sub

    'Digital events
    Private Sub DIG1_Normal_State_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles DIG1_Normal_State.SelectedIndexChanged

        ' Index 0 leaves only the dip trigger available, and index 1 only the swell trigger; the
        ' hidden side's relay checkboxes are unchecked so no relay stays selected behind a hidden
        ' control.
        If DIG1_Normal_State.SelectedIndex = 0 Then
            'Swell on change off->on
            visible_invisible_Obj(False, Trigger_Relay_On_DIG1_Swell, lbTrigger_Relay_On_DIG1_Swell)
            check_unchecked_Obj(False, RDIGS1, RDIGS2, RDIGS3, RDIGS4)
            visible_invisible_Obj(True, Trigger_Relay_On_DIG1_Dip, lbTrigger_Relay_On_DIG1_Dip)
        Else
            'Dip on change on->off
            visible_invisible_Obj(True, Trigger_Relay_On_DIG1_Swell, lbTrigger_Relay_On_DIG1_Swell)
            visible_invisible_Obj(False, Trigger_Relay_On_DIG1_Dip, lbTrigger_Relay_On_DIG1_Dip)
            check_unchecked_Obj(False, RDIGD1, RDIGD2, RDIGD3, RDIGD4)
        End If
    End Sub

    ''' <summary>
    ''' Clears every relay checkbox that checkAllRelays can reach.
    ''' </summary>
    Private Sub btnRLY1_Click(sender As Object, e As EventArgs) Handles btnRLY1.Click
        checkAllRelays(False)
    End Sub

    ''' <summary>
    ''' Looks only one level down: checkboxes sitting directly in panels that are direct children of
    ''' gbRelay; checkboxes placed anywhere else are left unchanged.
    ''' </summary>
    Private Sub checkAllRelays(state As Boolean)
        Dim actPan As Panel
        Dim chkbx As CheckBox
        For i As Integer = 0 To gbRelay.Controls.Count - 1
            If TypeOf gbRelay.Controls.Item(i) Is Panel Then
                actPan = gbRelay.Controls.Item(i)
                For j As Integer = 0 To actPan.Controls.Count - 1
                    If TypeOf actPan.Controls.Item(j) Is CheckBox Then
                        chkbx = actPan.Controls.Item(j)
                        chkbx.Checked = state
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' With state True only relay 1 stays usable, and the other relay checkboxes are hidden and
    ''' unchecked; with state False all are shown again, but nothing is re-checked.
    ''' </summary>
    Private Sub showFirstRelay(state As Boolean, showsLatching As Boolean)
        'Frame 3's elements
        visible_invisible_Obj(Not state, Label380, Label459, Label460, Label193, Label192, Label191, gbRelayConf)
        ' Runs after the previous line, so gbRelayConf ends up visible exactly when showsLatching
        ' is True, whatever state says.
        visible_invisible_Obj(showsLatching, gbRelayConf)

        'relays not to be seen, frame 3 excluded
        Dim actPan As Panel
        Dim actChar As String
        Dim relayNumber As Integer
        Dim chkbx As CheckBox
        For i As Integer = 0 To gbRelay.Controls.Count - 1
            If TypeOf gbRelay.Controls.Item(i) Is Panel Then
                actPan = gbRelay.Controls.Item(i)
                For j As Integer = 0 To actPan.Controls.Count - 1
                    If TypeOf actPan.Controls.Item(j) Is CheckBox Then
                        ' The relay number is the last character of the checkbox name, e.g.
                        ' "RDIGS3" gives 3, so a state of True hides it while "RDIGS1" stays
                        ' visible; every checkbox in these panels must end in a digit or CInt
                        ' throws, and a name ending in "10" reads as relay 0.
                        actChar = actPan.Controls.Item(j).Name(actPan.Controls.Item(j).Name.Length - 1)
                        relayNumber = CInt(actChar)
                        chkbx = actPan.Controls.Item(j)
                        If state = True And relayNumber <> 1 Then
                            chkbx.Visible = False
                            chkbx.Checked = False
                        Else
                            chkbx.Visible = True
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    'look to set relay after frame 3
    Private Sub checkRelays(sender As Object, e As EventArgs) _
        Handles Enable_DIG1_Events.CheckedChanged, AN1_E_Dip_Events.CheckedChanged,
                AN2_E_Swell_Events.CheckedChanged, AN2_E_Dip_Events.CheckedChanged, AN1_E_Swell_Events.CheckedChanged,
                AN4_E_Swell_Events.CheckedChanged, AN4_E_Dip_Events.CheckedChanged, AN3_E_Swell_Events.CheckedChanged,
                AN3_E_Dip_Events.CheckedChanged, Current_I9_Events.CheckedChanged,
                Current_I11_Events.CheckedChanged, Current_I13_Events.CheckedChanged, Current_I10_Events.CheckedChanged,
                Current_I14_Events.CheckedChanged, Current_I12_Events.CheckedChanged, AN3_AN4_Dip_Events.SelectedIndexChanged, Major_Dip_Threshold_Settings.SelectedIndexChanged, AN3_AN4_Swell_Events.SelectedIndexChanged, AN1_AN2_Dip_Events.SelectedIndexChanged, Frequency_Events.CheckedChanged, Current_I6_Events.CheckedChanged, HF_Impulse_Recording.CheckedChanged, AN1_AN2_Swell_Events.SelectedIndexChanged, Phase_Current_Events.CheckedChanged, Neutral_Current_Events.CheckedChanged, Earth_Current_Events.CheckedChanged, Phase_To_Neutral_Events.SelectedIndexChanged, Phase_To_Phase_Events.SelectedIndexChanged, Waveshape_Change_Events.CheckedChanged,
                Current_I7_Events.CheckedChanged, Current_I8_Events.CheckedChanged, Voltage_2_L1_Dip_Events.CheckedChanged, Voltage_2_L1_Swell_Events.CheckedChanged,
                Voltage_2_L2_Dip_Events.CheckedChanged, Voltage_2_L2_Swell_Events.CheckedChanged, Voltage_2_L3_Dip_Events.CheckedChanged, Voltage_2_L3_Swell_Events.CheckedChanged

        ' The trigger starts enabled; only the selector branches below can clear it, while
        ' checkbox branches pass the box's Checked value straight through.
        Dim relayEnabled As Boolean = True

        ' Dispatch is on the control's Name string, so a renamed control matches no case and its
        ' relay trigger tag is silently never updated.
        Select Case sender.name
            Case "Phase_To_Neutral_Events", "Phase_To_Phase_Events"
                ' Only when both phase-to-neutral and phase-to-phase selectors are at index 1 are
                ' the dip, swell and interruption triggers disabled; any other combination enables
                ' all three.
                If Phase_To_Neutral_Events.SelectedIndex = 1 And Phase_To_Phase_Events.SelectedIndex = 1 Then relayEnabled = False
                setTag(Trigger_Relay_On_Dip, relayEnabled)
                setTag(Trigger_Relay_On_Swell, relayEnabled)
                setTag(Trigger_Relay_On_Interruption, relayEnabled)
            Case "Major_Dip_Threshold_Settings", "AN1_AN2_Dip_Events", "AN1_AN2_Swell_Events", "AN3_AN4_Dip_Events", "AN3_AN4_Swell_Events"
                Dim cbEvent As ComboBox = sender
                ' Index 0 disables the matching trigger and any other index enables it; an index
                ' set back to 0 by setAnalogEvents therefore disables it too.
                If cbEvent.SelectedIndex = 0 Then relayEnabled = False
                If sender.name = "Major_Dip_Threshold_Settings" Then
                    setTag(Trigger_Relay_On_Major_Dip, relayEnabled)
                ElseIf sender.name = "AN1_AN2_Dip_Events" Then
                    setTag(Trigger_Relay_On_AN1_AN2_Dip, relayEnabled)
                ElseIf sender.name = "AN1_AN2_Swell_Events" Then
                    setTag(Trigger_Relay_On_AN1_AN2_Swell, relayEnabled)
                ElseIf sender.name = "AN3_AN4_Dip_Events" Then
                    setTag(Trigger_Relay_On_AN3_AN4_Dip, relayEnabled)
                ElseIf sender.name = "AN3_AN4_Swell_Events" Then
                    setTag(Trigger_Relay_On_AN3_AN4_Swell, relayEnabled)
                End If
            ' One checkbox sets both DIG1 triggers, while DIG1_Normal_State decides which of the
            ' two is visible.
            Case "Enable_DIG1_Events"
                setTag(Trigger_Relay_On_DIG1_Dip, sender.checked)
                setTag(Trigger_Relay_On_DIG1_Swell, sender.checked)
            Case "Frequency_Events"
                ' Frequency events drive both the over-frequency and under-frequency triggers
                ' together.
                setTag(Trigger_Relay_On_Overfrequency, sender.checked)
                setTag(Trigger_Relay_On_Underfrequency, sender.checked)
            Case "Waveshape_Change_Events"
                setTag(Trigger_Relay_On_Waveshape_Change, sender.checked)
            Case "HF_Impulse_Recording"
                setTag(Trigger_Relay_On_Impulse, sender.checked)
            Case "Phase_Current_Events"
                setTag(Trigger_Relay_On_Phase_Current, sender.checked)
            Case "Neutral_Current_Events"
                setTag(Trigger_Relay_On_Neutral_Current, sender.checked)
            Case "Earth_Current_Events"
                setTag(Trigger_Relay_On_Earth_Current, sender.checked)
            Case "Current_I6_Events"
                setTag(Trigger_Relay_On_I6_Current, sender.checked)
            Case "Current_I7_Events"
                setTag(Trigger_Relay_On_I7_Current, sender.checked)
            Case "Current_I8_Events"
                setTag(Trigger_Relay_On_I8_Current, sender.checked)
            Case "Current_I9_Events"
                setTag(Trigger_Relay_On_I9_Current, sender.checked)
            Case "Current_I10_Events"
                setTag(Trigger_Relay_On_I10_Current, sender.checked)
            Case "Current_I11_Events"
                setTag(Trigger_Relay_On_I11_Current, sender.checked)
            Case "Current_I12_Events"
                setTag(Trigger_Relay_On_I12_Current, sender.checked)
            Case "Current_I13_Events"
                setTag(Trigger_Relay_On_I13_Current, sender.checked)
            Case "Current_I14_Events"
                setTag(Trigger_Relay_On_I14_Current, sender.checked)
            Case "Voltage_2_L1_Dip_Events"
                setTag(Trigger_Relay_On_Voltage_2_L1_Dip, sender.checked)
            Case "Voltage_2_L2_Dip_Events"
                setTag(Trigger_Relay_On_Voltage_2_L2_Dip, sender.checked)
            Case "Voltage_2_L3_Dip_Events"
                setTag(Trigger_Relay_On_Voltage_2_L3_Dip, sender.checked)
            Case "Voltage_2_L1_Swell_Events"
                setTag(Trigger_Relay_On_Voltage_2_L1_Swell, sender.checked)
            Case "Voltage_2_L2_Swell_Events"
                setTag(Trigger_Relay_On_Voltage_2_L2_Swell, sender.checked)
            Case "Voltage_2_L3_Swell_Events"
                setTag(Trigger_Relay_On_Voltage_2_L3_Swell, sender.checked)
            Case "AN1_E_Dip_Events"
                setTag(Trigger_Relay_On_AN1_Dip, sender.checked)
            Case "AN1_E_Swell_Events"
                setTag(Trigger_Relay_On_AN1_Swell, sender.checked)
            Case "AN2_E_Dip_Events"
                setTag(Trigger_Relay_On_AN2_Dip, sender.checked)
            Case "AN2_E_Swell_Events"
                setTag(Trigger_Relay_On_AN2_Swell, sender.checked)
            Case "AN3_E_Dip_Events"
                setTag(Trigger_Relay_On_AN3_Dip, sender.checked)
            Case "AN3_E_Swell_Events"
                setTag(Trigger_Relay_On_AN3_Swell, sender.checked)
            Case "AN4_E_Dip_Events"
                setTag(Trigger_Relay_On_AN4_Dip, sender.checked)
            Case "AN4_E_Swell_Events"
                setTag(Trigger_Relay_On_AN4_Swell, sender.checked)
        End Select

    End Sub

End Class
