' Copies setup values between the lines of a setup file and the controls of the configuration
' form. WriteSetup walks the source lines in order and copies comments, blanks and bracketed
' section headers. It rebuilds each key line through SetValue, using the most recent section name.
' GetValue takes one section, key and value that were read in, turns stored tokens into display
' text, and searches the tab pages listed for that section until a control accepts the value. The
' helper methods convert associated-current panels, load names, three-phase groups and
' digital-event flags between stored strings and arrays of form controls.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decimal separator passed to changeDecimalPoint whenever a numeric value is put into a box.
    ''' </summary>
    Dim decpoint As Char
    ''' <summary>
    ''' Control arrays that the helpers search by Name. An index found in one array is also used in
    ''' its companion array, so enable_3PhGroups must stay parallel to threePhNames, and
    ''' enable_1PhGroups must stay parallel to singlePhNames.
    ''' </summary>
    Dim enable_1PhGroups() As CheckBox
    Dim enable_3PhGroups() As CheckBox
    Dim current_voltage_assoc() As Panel
    Dim singlePhNames() As TextBox
    Dim threePhNames() As TextBox
    ''' <summary>
    ''' Compared with EnumNorreLor.PMU when WriteSetup rewrites the model comment line.
    ''' </summary>
    Dim uPMU_Model As Integer
    ''' <summary>
    ''' Values keyed as "Section/Key". setAssociatedCurrents indexes it directly, so both
    ''' dual-voltage keys it uses must be present or a KeyNotFoundException is raised.
    ''' </summary>
    Dim setupTags As Dictionary(Of String, String)
    ''' <summary>
    ''' Section-to-tab tables used by getTabpages: setupPMUSect when NorreLorMode is 1, setupSect
    ''' otherwise.
    ''' </summary>
    Dim setupPMUSect() As Sections
    Dim setupSect() As Sections
    ''' <summary>
    ''' When True, set3PhaseLoads clears the single-phase names of channels that are turned into a
    ''' three-phase group.
    ''' </summary>
    Dim openSetup As Boolean
    Const MQTT As Integer = 1
    Const HTTP As Integer = 2

    ''' <summary>
    ''' Read by setAssociatedCurrents to decide whether channel names are written as line pairs.
    ''' </summary>
    Friend WithEvents Dual_Voltage_Mode As System.Windows.Forms.CheckBox
    Friend WithEvents rdNorreLor3V As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Reads or writes one association between a voltage line and a current channel. The panel is
    ''' named "pnl_" plus the second underscore part of keyName, so "Associated_L1_I1" uses panel
    ''' "pnl_L1". The checkbox names end in the selected channel, for example "L1I2".
    ''' </summary>
    Private Sub setAssociatedCurrents(ByVal read As Boolean, ByVal keyName As String, ByRef value As String)
        Dim panelIndex As Integer
        Dim groupIndex As Integer = 0
        Dim secondPart, thirdPart, tmp_value As String
        Dim checkbox As CheckBox

        ' keyName must contain at least one underscore; otherwise Split(...)(1) throws before any
        ' branch is taken.
        panelIndex = Array.FindIndex(Me.current_voltage_assoc, Function(S As Panel) S.Name = "pnl_" + Split(keyName, "_")(1))

        ' The Else branch also runs for a read whose value is shorter than two characters. In that
        ' case the value is replaced from the panel's current checkboxes, or with "None".
        If read = True AndAlso panelIndex <> -1 AndAlso value.Length >= 2 Then
            'keyName (Associated_L1_I1)
            secondPart = Split(keyName, "_")(1)

            ' A two- or four-character value is used up to its first dash, so "I2" stays "I2". A
            ' longer value is a line pair, and only its last two characters decide the channel.
            If value.Length = 2 OrElse value.Length = 4 Then
                thirdPart = Split(value, "-")(0)
            Else
                tmp_value = value.Substring(value.Length - 2)

                ' In Delta dual-voltage mode a pair maps back to a voltage line, so "L1-L2"
                ' becomes "L1". Despite the 'L3 comment, the final Else also catches "L1" and any
                ' other ending.
                If setupTags("Dual_Voltage_Measurement/Dual_Voltage_Mode") = "ON" AndAlso setupTags("NorreLor_Information/Power_Configuration") = "Delta" Then
                    If tmp_value = "L2" Then
                        thirdPart = "L1"
                    ElseIf tmp_value = "L3" Then
                        thirdPart = "L2"
                    Else 'L3
                        thirdPart = "L3"
                    End If
                Else
                    ' Outside that mode a pair maps to a current channel, so "L1-L2" gives "I1",
                    ' "L2-L3" gives "I2" and "L3-L1" gives "I3". This matches the pairs produced
                    ' by the write side.
                    If tmp_value = "L2" Then
                        thirdPart = "I1"
                    ElseIf tmp_value = "L3" Then
                        thirdPart = "I2"
                    Else 'L3
                        thirdPart = "I3"
                    End If
                End If

            End If

            ' Builds the checkbox name, for example panel part "L1" plus "I3" gives "L1I3". The
            ' ByRef value is overwritten with this name.
            value = secondPart + thirdPart
            ' IndexOfKey matches on control Name. If the name is not found, the loop below clears
            ' every box in the panel, so an unknown stored value leaves nothing selected.
            groupIndex = current_voltage_assoc(panelIndex).Controls.IndexOfKey(value)
            If groupIndex <> -1 Then
                ' Every control in these panels must be a CheckBox; any other control type makes
                ' CType throw.
                checkbox = CType(current_voltage_assoc(panelIndex).Controls.Item(groupIndex), CheckBox)
                checkbox.Checked = True
            Else
                For i As Integer = 0 To current_voltage_assoc(panelIndex).Controls.Count - 1
                    checkbox = CType(current_voltage_assoc(panelIndex).Controls.Item(i), CheckBox)
                    checkbox.Checked = False
                Next


            End If
        Else
            ' Write side: the first checked box in control order wins, and its last two name
            ' characters become the stored value.
            If panelIndex <> -1 Then
                For i As Integer = 0 To current_voltage_assoc(panelIndex).Controls.Count - 1
                    checkbox = CType(current_voltage_assoc(panelIndex).Controls.Item(i), CheckBox)
                    If checkbox.Checked = True Then
                        value = checkbox.Name.Substring(checkbox.Name.Length - 2)
                        ' In Delta dual-voltage mode, L1–L3 are written unchanged.
                        If Dual_Voltage_Mode.Checked And PowerConfig.Text = "Delta" Then
                            If value = "L1" Then
                                value = "L1"
                            ElseIf value = "L2" Then
                                value = "L2"
                            ElseIf value = "L3" Then
                                value = "L3"
                            End If
                        Else
                            ' An "L" value is kept as is. An "I" value becomes a line pair only
                            ' when dual-voltage mode is off, so "I2" becomes "L2-L3". With
                            ' dual-voltage mode on and a non-Delta configuration, "I2" is written
                            ' as "I2".
                            If value.StartsWith("L") Then
                                value = value
                            ElseIf value.StartsWith("I") Then
                                If Dual_Voltage_Mode.Checked = False Then
                                    If value = "I1" Then
                                        value = "L1-L2"
                                    ElseIf value = "I2" Then
                                        value = "L2-L3"
                                    Else 'L3
                                        value = "L3-L1"
                                    End If
                                End If
                            End If
                        End If
                        ' Leaves the method so that the "None" assignment below is skipped.
                        Exit Sub
                    End If
                Next

            End If
            ' Reached when no box is checked, when the panel is missing, or on a short read value.
            value = "None"
        End If
    End Sub

    ''' <summary>
    ''' Returns the load name for keyName. A single-phase box counts only while it is enabled, and a
    ''' three-phase box only while its group checkbox is checked; in every other case the result is
    ''' "". If the name appears in both arrays, the single-phase match wins because of the ElseIf.
    ''' </summary>
    Private Function setLoadNames(ByVal keyName As String) As String
        Dim indexOne As Integer
        Dim indexThree As Integer
        Dim result As String = ""

        indexOne = Array.FindIndex(Me.singlePhNames, Function(S As TextBox) S.Name = keyName)
        indexThree = Array.FindIndex(Me.threePhNames, Function(S As TextBox) S.Name = keyName)

        If indexOne <> -1 Then
            If singlePhNames(indexOne).Enabled Then
                result = singlePhNames(indexOne).Text
                Return result
            End If

        ElseIf indexThree <> -1 Then
            If enable_3PhGroups(indexThree).Checked = True Then
                result = threePhNames(indexThree).Text
                Return result
            End If

        End If


        Return result
    End Function


    ''' <summary>
    ''' Switches a three-phase group on or off and syncs its three single-phase channels. Underscore
    ''' parts 4, 5 and 6 of the group checkbox name are 1-based channel numbers, so parts "4", "5"
    ''' and "6" address singlePhNames indexes 3, 4 and 5.
    ''' </summary>
    Private Sub set3PhaseLoads(ByVal keyName As String, ByRef value As String)
        Dim indexThree As Integer
        Dim threeChPhaseIndex(2) As Integer

        indexThree = Array.FindIndex(Me.enable_3PhGroups, Function(S As CheckBox) S.Name = keyName)

        If indexThree <> -1 Then
            ' Each string part is converted implicitly to Integer. A non-numeric part throws, and
            ' a channel number of 0 or above the array length gives an out-of-range index further
            ' down.
            threeChPhaseIndex(0) = Split(enable_3PhGroups(indexThree).Name, "_")(4)
            threeChPhaseIndex(1) = Split(enable_3PhGroups(indexThree).Name, "_")(5)
            threeChPhaseIndex(2) = Split(enable_3PhGroups(indexThree).Name, "_")(6)

            For i As Integer = 0 To UBound(threeChPhaseIndex)
                ' "ON" checks the group box and, only while a setup is being opened, blanks the
                ' member channels' names. Any other value unchecks the group.
                If value = "ON" Then
                    enable_3PhGroups(indexThree).Checked = True
                    If openSetup = True Then
                        singlePhNames(threeChPhaseIndex(i) - 1).Text = ""
                    End If
                Else
                    enable_3PhGroups(indexThree).Checked = False
                    ' A member channel that still has a name is re-enabled as a single-phase load
                    ' and its name box is shown; a channel without a name is unchecked.
                    If singlePhNames(threeChPhaseIndex(i) - 1).Text <> "" Then
                        enable_1PhGroups(threeChPhaseIndex(i) - 1).Checked = True
                        singlePhNames(threeChPhaseIndex(i) - 1).Visible = True
                    Else
                        enable_1PhGroups(threeChPhaseIndex(i) - 1).Checked = False
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds the DIG1 event state from two separate keys. dLow and dHigh are ByRef so the caller
    ''' can keep them across calls, and the controls change only when counter reaches 2.
    ''' </summary>
    Private Sub setDigitalEvents(ByVal counter As Integer, ByVal keyName As String, ByVal value As String, ByRef dLow As Boolean, ByRef dHigh As Boolean)

        If keyName = "Enable_DIG1_Low_Event" Then
            ' Keys other than these two leave both flags as they were.
            dLow = value = "ON"

        ElseIf keyName = "Enable_DIG1_High_Event" Then
            dHigh = value = "ON"

        End If

        If counter = 2 Then
            ' Low takes precedence: if both events are ON, the normal-state index is 1. If neither
            ' is ON, events are disabled and the index is 0.
            If dLow Then
                Me.Enable_DIG1_Events.Checked = True
                Me.DIG1_Normal_State.SelectedIndex = 1
            ElseIf dHigh Then
                Me.Enable_DIG1_Events.Checked = True
                Me.DIG1_Normal_State.SelectedIndex = 0
            Else
                Me.Enable_DIG1_Events.Checked = False
                Me.DIG1_Normal_State.SelectedIndex = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the output lines in WriteArray from the source lines in array. Lines for which
    ''' IsDCommented is true are dropped, and every other line keeps its position relative to the
    ''' rest.
    ''' </summary>
    Private Sub WriteSetup(ByVal array As ArrayList, ByRef WriteArray As ArrayList)
        Dim c As Integer
        Dim line As String = ""
        Dim keyName As String
        Dim parentNode As String = ""

        For c = 0 To array.Count - 1
            line = Trim(array(c))

            If IsDCommented(line) Then
                Continue For
            End If

            If IsCommented(line) Then
                ' Only the third source line is stamped with the model. Replace changes every "3 "
                ' in that line, not just the first.
                If c = 2 Then
                    If rdNorreLor3E.Checked Then
                        line = line.Replace("3 ", "3e ")
                    ElseIf rdNorreLor3V.Checked Then
                        line = line.Replace("3 ", "3v ")
                    ElseIf rdNorreLor3R.Checked Then
                        line = line.Replace("3 ", "3r ")
                    ElseIf rdNorreLor3VR.Checked Then
                        line = line.Replace("3 ", "3vr ")
                    ElseIf rdNorreLor3LV.Checked Then
                        line = line.Replace("3 ", "3lv ")
                    Else
                        ' Only runs when no model radio is checked. "NorreLor 3e" becomes "microPMUe"
                        ' and then "microPMU".
                        If Me.NorreLorMode = 1 AndAlso uPMU_Model = EnumNorreLor.PMU Then
                            line = line.Replace("NorreLor 3", "microPMU")
                            line = line.Replace("microPMUb", "microPMU")
                            line = line.Replace("microPMUe", "microPMU")
                        End If

                    End If
                End If

                WriteArray.Add(line)
            ElseIf line = "" Then
                WriteArray.Add(line)
            ElseIf IsBracket(line) Then
                WriteArray.Add(line)
                parentNode = GetSectionName(line)
            ElseIf IsBracket(line) = False Then
                ' Any remaining line is a key line. Its text is regenerated by SetValue from the
                ' form, so the original value on that line is discarded.
                keyName = GetKeyName(line)

                WriteArray.Add(SetValue(parentNode, keyName))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies one setting read from a setup file to the form. Value is ByVal, so the translation
    ''' and separator changes below stay local. With EnableObject False, only the numeric-box update
    ''' and the translation run.
    ''' </summary>
    Private Sub GetValue(ByVal Section As String, ByVal Key As String, ByVal Value As String, Optional ByVal EnableObject As Boolean = True)

        Dim group As GroupBox
        Dim tab As TabControl
        Dim tabData() As String
        Dim tabItem As String
        Dim contr As Object
        Dim dataChanged As Boolean = False
        Dim matchDic As String = ""
        ' Maps stored tokens to the text shown in the controls, for example "ROGOWSKI_CT" to
        ' "Flexible" and "I9" to "I9 (23,24)".
        Dim dic As New Dictionary(Of String, String) From {
            {"METERS_PER_SECOND_SQUARED", "m/s2"},
            {"NO_MAINS", "Fixed Sampling (No Mains)"},
            {"ROGOWSKI_CT", "Flexible"},
            {"120", "60Hz"},
            {"230", "50Hz"},
            {"Volts_and_THD", "Volts"},
            {"Percent_of_Fundamental_and_THD", "% fundamental"},
            {"Current_Distortion_TDD", "TDD"},
            {"Current_Distortion_THDi", "THDi"},
            {"EN50160_Low_Voltage_Sync", "Low Voltage, interconnected"},
            {"EN50160_Low_Voltage_NoSync", "Low Voltage, non interconnected"},
            {"EN50160_Med_Voltage_Sync", "Med Voltage, interconnected"},
            {"EN50160_Med_Voltage_NoSync", "Med Voltage, non interconnected"},
            {"Normally_Open", "NO"},
            {"Normally_Closed", "NC"},
            {"UPS", "AUTO"},
            {"L1", "L1 (17)"},
            {"L2", "L2 (18)"},
            {"L3", "L3 (19)"},
            {"N", "N (20)"},
            {"I1", "I1 (1,2)"},
            {"I2", "I2 (3,4)"},
            {"I3", "I3 (5,6)"},
            {"I4", "I4 (7,8)"},
            {"I5", "I5 (9,10)"},
            {"I6", "I6 (11,12)"},
            {"I7", "I7 (13,14)"},
            {"I8", "I8 (15,16)"},
            {"I9", "I9 (23,24)"},
            {"I10", "I10 (25,26)"},
            {"I11", "I11 (27,28)"},
            {"I12", "I12 (29,30)"},
            {"I13", "I13 (31,32)"},
            {"I14", "I14 (33,34)"},
            {"BUDEANU", "FRYZE"},
            {"VAT1-600", "None"},
            {"VAT2-600_Current", "VAT2-600 (connects to I1-I2-I3-I4)"},
            {"VAT2-020_Current", "VAT2-020 (connects to I1-I2-I3-I4)"},
            {"VAT2-600", "VAT2-600 (connects to I1-I2-I3-I4)"},
            {"VAT2-020", "VAT2-020 (connects to I1-I2-I3-I4)"},
            {"1/4", " "},
            {"1/2", "2"},
            {"3/4", "3"},
            {"MQTT", "QubeScan"},
            {"HTTP", "CydaTra Datalake"},
            {"ON", "10 minute Class A trend"},
            {"1_Minute_Trend", "1 minute Power Quality trend"}
        }

        Try

            ' A key owned by a numericTextBox entry is written straight to its box with the local
            ' decimal separator. dataChanged then skips the tab search entirely.
            Dim keyIdx As Integer = Array.FindIndex(Me.numericTextBox, Function(x) x.Name = Key)

            If keyIdx >= 0 Then
                numericTextBox(keyIdx).myBox.Text = changeDecimalPoint(Value, Me.decpoint)
                numericTextBox(keyIdx).myBox.Enabled = True
                dataChanged = True
            End If

            ' Translation applies only to the keys listed here. "ON" becomes "10 minute Class A
            ' trend" for a key containing "Enable_IEC_61000", but stays "ON" for every other key.
            ' A value that has no dictionary entry is left unchanged.
            If (Key.Contains("Acceleration_Display") OrElse (Key = "Power_Configuration" AndAlso Value = "NO_MAINS") OrElse Key.Contains("Transformer_Type") OrElse Key.Contains("Flicker_Lamp") OrElse Key = "Voltage_Harmonics_Unit" OrElse Key = "Current_Harmonics_Distortion" OrElse Key = "Report_Template" OrElse (Key.Contains("Normal_State") OrElse Key.Contains("_Input_Connected_To")) OrElse (Key = "PM_AUX_Output_Cntl" AndAlso Value = "UPS") OrElse (Key = "VAR_Calculations" OrElse Key = "Attenuator_Model_DualVoltageMode" OrElse Key.Contains("_Pre_Trigger_") OrElse Key = "IoT_Method")) OrElse Key.Contains("Enable_IEC_61000") Then
                If dic.TryGetValue(Value, matchDic) Then
                    Value = matchDic

                End If
            End If

            If Not EnableObject Then
                Exit Sub
            End If

            If dataChanged = False Then

                ' getTabpages returns {""} for an unknown section. The empty name ends the method
                ' at the check below, and an empty name later in the list also stops the search.
                tabData = getTabpages(Section)

                For j = 0 To UBound(tabData)
                    tabItem = tabData(j)

                    If tabItem = "" Then
                        Exit Sub
                    End If

                    ' Numbers containing a comma or dot get the local separator. Keys containing
                    ' "IP" or "Server" are excluded so that their dots are kept.
                    If IsNumeric(Value) Then
                        If Value.Contains(",") OrElse Value.Contains(".") Then
                            If Key.Contains("IP") OrElse Key.Contains("Server") Then
                                'IP Address should not change final dot
                            Else
                                Value = changeDecimalPoint(Value, Me.decpoint)
                            End If
                        End If
                    End If

                    ' Searches in this order: the page's own input controls, then nested tab
                    ' controls (their input controls, their group boxes one level down, and their
                    ' inner tab pages), then group boxes. The first control for which
                    ' Get_Set_Value returns True is enabled and ends the method.
                    For h = 0 To ConfigTab.TabPages(tabItem).Controls.Count - 1
                        If TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is TextBox Or TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is RadioButton Or TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is CheckBox Or TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is ComboBox Or TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is NumericUpDown Then

                            If Get_Set_Value(Section, Key, ConfigTab.TabPages(tabItem).Controls.Item(h), Value, True) Then
                                ConfigTab.TabPages(tabItem).Controls.Item(h).Enabled() = True
                                'index configtab.tabpages.controls.item(h) of selected and enable=true
                                Exit Sub
                            End If
                        ElseIf TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is TabControl Then
                            tab = CType(ConfigTab.TabPages(tabItem).Controls.Item(h), TabControl)
                            For i = 0 To tab.TabPages.Count - 1
                                For sub_control As Integer = 0 To tab.TabPages(i).Controls.Count - 1
                                    If TypeOf tab.TabPages(i).Controls.Item(sub_control) Is TextBox Or TypeOf tab.TabPages(i).Controls.Item(sub_control) Is RadioButton Or TypeOf tab.TabPages(i).Controls.Item(sub_control) Is CheckBox Or TypeOf tab.TabPages(i).Controls.Item(sub_control) Is ComboBox Or TypeOf tab.TabPages(i).Controls.Item(sub_control) Is NumericUpDown Then

                                        If Get_Set_Value(Section, Key, tab.TabPages(i).Controls.Item(sub_control), Value, True) Then
                                            tab.TabPages(i).Controls.Item(sub_control).Enabled = True
                                            Exit Sub
                                        End If
                                    ElseIf TypeOf tab.TabPages(i).Controls.Item(sub_control) Is GroupBox Then
                                        contr = tab.TabPages(i).Controls.Item(sub_control)

                                        'Check every single group
                                        For g = 0 To contr.Controls.Count - 1

                                            If Get_Set_Value(Section, Key, contr.Controls(g), Value, True) Then
                                                contr.Controls(g).Enabled = True
                                                'item(sub_control).Controls(g) selected and enable=true
                                                Exit Sub
                                            End If

                                        Next
                                    ElseIf TypeOf tab.TabPages(i).Controls.Item(sub_control) Is TabControl Then

                                        Dim sub_tab As TabControl
                                        'If control is a tab
                                        sub_tab = CType(tab.TabPages(i).Controls.Item(sub_control), TabControl)
                                        'Look into each tab
                                        For Each tb As TabPage In sub_tab.TabPages

                                            For sub_tab_controls As Integer = 0 To tb.Controls.Count - 1
                                                If TypeOf tb.Controls.Item(sub_tab_controls) Is TextBox OrElse TypeOf tb.Controls.Item(sub_tab_controls) Is ComboBox OrElse TypeOf tb.Controls.Item(sub_tab_controls) Is CheckBox Then
                                                    If Get_Set_Value(Section, Key, tb.Controls.Item(sub_tab_controls), Value, True) Then
                                                        tb.Controls.Item(sub_tab_controls).Enabled = True
                                                        Exit Sub
                                                    End If
                                                End If
                                            Next

                                        Next
                                    ElseIf tab.TabPages(i).Controls.Item(sub_control).Enabled = False AndAlso tab.TabPages(i).Controls.Item(sub_control).Name = Key Then
                                        tab.TabPages(i).Controls.Item(sub_control).Text = Value
                                        Exit Sub
                                    Else
                                    End If
                                Next
                            Next
                        ElseIf TypeOf ConfigTab.TabPages(tabItem).Controls.Item(h) Is GroupBox Then
                            contr = ConfigTab.TabPages(tabItem).Controls.Item(h)

                            For i = 0 To contr.Controls.Count - 1
                                If TypeOf (contr.controls(i)) Is GroupBox Then
                                    group = contr.controls(i)

                                    For k = 0 To group.Controls.Count - 1
                                        ' Labels inside inner group boxes are skipped. Every other
                                        ' child of an inner group box is offered the value.
                                        If TypeOf (group.Controls.Item(k)) Is Label Then
                                        Else
                                            If Get_Set_Value(Section, Key, group.Controls.Item(k), Value, True) Then
                                                group.Controls.Item(k).Enabled = True
                                                'group.Controls.Item(k) selected and enabled=true
                                                Exit Sub
                                            End If
                                        End If
                                    Next

                                ElseIf TypeOf (contr.Controls(i)) Is Label OrElse TypeOf (contr.controls(i)) Is PictureBox Then
                                    'Do nothing
                                Else
                                    ' Any other direct child of the group box, including a panel,
                                    ' is offered to Get_Set_Value.
                                    If Get_Set_Value(Section, Key, contr.Controls(i), Value, True) Then
                                        contr.Controls(i).Enabled = True
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next


            End If
        Catch ex As Exception
            ' A value the form cannot take (a word where an up-down needs a number) is named; the
            ' other settings are still read.
            Windows.Forms.MessageBox.Show("The setting " & Section & "/" & Key & "=" & Value & " was not applied." & vbCrLf & ex.Message, My.Application.Info.Title & " " & My.Application.Info.Version.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Synchrophasor mode (NorreLorMode 1) uses the PMU section table. The first entry whose name matches is returned.
    ''' </summary>
    Private Function getTabpages(ByVal section As String) As Array

        ' The section names in the chosen table are compared by exact, case-sensitive string
        ' equality.
        If Me.NorreLorMode = 1 Then
            For i = 0 To UBound(setupPMUSect)
                If section = setupPMUSect(i).sectionName Then
                    Return setupPMUSect(i).tabName
                End If
            Next
        Else
            For i = 0 To UBound(setupSect)
                If section = setupSect(i).sectionName Then
                    Return setupSect(i).tabName
                End If
            Next
        End If

        ' The single empty entry is the "no tabs" result that GetValue checks for and stops on.
        Return {""}
    End Function

End Class
