' Handles navigation across the configuration form's tab pages. It selects a page by key, lays out
' page-specific controls on arrival, and blocks leaving a page while it holds validation errors.
' On Leave, getLeaveFlag gathers that page's text boxes, partly from the shared numericTextBox
' table through constrainedCopyArray, and invalidField checks their ErrorProvider1 text; the
' answer is stored in tabLeaveFlag. ConfigTab_Selecting reads tabLeaveFlag together with
' majordipFlag and FixVoltConn to cancel the change. This relies on the page's Leave being handled
' before Selecting, so that the flag describes the page being left.
Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "TAB_Control"
    'Select the tab specified by tabName
    Private Sub selectTab(tabName As String, nodeLevel As Integer, nodeIndex As Integer)
        Dim pageIndex As Integer
        Dim cb As CheckBox
        ' Each panel holds the relay checkboxes for one trigger; the Power page scans them all to
        ' find out whether any checkbox whose name ends in 1 is checked.
        Dim ctrlPanel() As Panel = {Trigger_Relay_On_Snapshot, Trigger_Relay_On_Dip, Trigger_Relay_On_Swell, Trigger_Relay_On_Interruption, Trigger_Relay_On_Overfrequency, Trigger_Relay_On_Underfrequency, Trigger_Relay_On_Major_Dip, Trigger_Relay_On_AN1_Dip, Trigger_Relay_On_AN1_Swell, Trigger_Relay_On_AN2_Dip, Trigger_Relay_On_AN2_Swell, Trigger_Relay_On_AN3_Dip, Trigger_Relay_On_AN3_Swell, Trigger_Relay_On_AN4_Dip, Trigger_Relay_On_AN4_Swell, Trigger_Relay_On_AN1_AN2_Dip, Trigger_Relay_On_AN1_AN2_Swell, Trigger_Relay_On_AN3_AN4_Dip, Trigger_Relay_On_AN3_AN4_Swell, Trigger_Relay_On_DIG1_Dip, Trigger_Relay_On_DIG1_Swell, Trigger_Relay_On_Waveshape_Change, Trigger_Relay_On_Impulse, Trigger_Relay_On_Phase_Current, Trigger_Relay_On_Neutral_Current, Trigger_Relay_On_Earth_Current, Trigger_Relay_On_I6_Current, Trigger_Relay_On_I7_Current, Trigger_Relay_On_I8_Current, Trigger_Relay_On_I9_Current, Trigger_Relay_On_I10_Current, Trigger_Relay_On_I11_Current, Trigger_Relay_On_I12_Current, Trigger_Relay_On_I13_Current, Trigger_Relay_On_I14_Current, Trigger_Relay_On_Voltage_2_L1_Dip, Trigger_Relay_On_Voltage_2_L2_Dip, Trigger_Relay_On_Voltage_2_L3_Dip, Trigger_Relay_On_Voltage_2_L1_Swell, Trigger_Relay_On_Voltage_2_L2_Swell, Trigger_Relay_On_Voltage_2_L3_Swell}
        ' IndexOfKey returns -1 when no page has that name, and in that case the method changes
        ' nothing.
        pageIndex = ConfigTab.TabPages.IndexOfKey(tabName)
        Dim shiftHt As Integer = 0
        ' compCtrl and targetY are parallel arrays: entry j moves to Y = targetY(j). The first row
        ' sits 27–28 px below the Peak Demand row and the second 53–54 px below it. For example,
        ' with the label at Y=100 the rows land at 127 and 153, or at 162 and 188 when shifted by
        ' 35.
        Dim compCtrl() As Object = {lbKYZ_Relay_in_Wh_per_Pulse, KYZ_Relay_in_Wh_per_Pulse, PictureBox31, lbKYZ_Relay_Wh_Channel_Select, KYZ_Relay_Wh_Channel_Select, PictureBox285}
        Dim targetY() As Integer = {lbPeak_Demand_Interval_In_Minutes.Location.Y + 27, Peak_Demand_Interval_In_Minutes.Location.Y + 28, PictureBox28.Location.Y + 27, lbPeak_Demand_Interval_In_Minutes.Location.Y + 53, Peak_Demand_Interval_In_Minutes.Location.Y + 54, PictureBox28.Location.Y + 53}
        Dim KYZIsOn As Boolean = False

        Dim gbMarginBottom As Integer = 11

        If pageIndex <> -1 Then
            ConfigTab.SelectedIndex = pageIndex
            changeBackcolorTextbox(False, {Probe_A_Overtemperature_Threshold_in_Deg_C, Probe_A_Undertemperature_Threshold_in_Deg_C, Probe_A_Temperature_Event_Hysteresis_in_Deg_C, Probe_B_Overtemperature_Threshold_in_Deg_C, Probe_B_Undertemperature_Threshold_in_Deg_C, Probe_B_Temperature_Event_Hysteresis_in_Deg_C})
            If ConfigTab.SelectedTab.Name = "pgeACC" Then
            ElseIf ConfigTab.SelectedTab.Name = "pgeRelay" Or ConfigTab.SelectedTab.Name = "pgeTrigAux" Then
                ' Exit For sits outside the If, so only the page's first control is examined. When
                ' it is a TabControl, level 0 shows its first sub-tab and deeper levels show the
                ' sub-tab at nodeIndex. ctrl is an Object, so SelectedIndex is set late-bound.
                For Each ctrl As Object In ConfigTab.TabPages(ConfigTab.SelectedTab.Name).Controls
                    If TypeOf ctrl Is TabControl Then
                        If nodeLevel = 0 Then
                            ctrl.SelectedIndex = 0
                        Else
                            ctrl.SelectedIndex = nodeIndex
                        End If
                    End If
                    Exit For
                Next
            ElseIf ConfigTab.SelectedTab.Name = "pgePower" Then
                For i = 0 To UBound(ctrlPanel)
                    For j = 0 To ctrlPanel(i).Controls.Count - 1
                        ' DirectCast requires every child of these panels to be a CheckBox; any
                        ' other control type throws InvalidCastException.
                        cb = DirectCast(ctrlPanel(i).Controls(j), CheckBox)
                        If cb.Name.EndsWith("1") Then
                            If cb.Checked Then
                                KYZIsOn = True
                                ' Exit For leaves only the inner loop; the outer loop keeps
                                ' scanning the remaining panels, but KYZIsOn can no longer return
                                ' to False.
                                Exit For
                            End If
                        End If
                    Next
                Next
                lblKYZRelay.Visible = KYZIsOn

                ' While lblKYZRelay is shown, the Wh-per-pulse and channel fields are disabled and
                ' their rows move 35 px down to make room for it.
                lbKYZ_Relay_in_Wh_per_Pulse.Enabled = Not KYZIsOn
                lbKYZ_Relay_Wh_Channel_Select.Enabled = Not KYZIsOn
                KYZ_Relay_in_Wh_per_Pulse.Enabled = Not KYZIsOn
                KYZ_Relay_Wh_Channel_Select.Enabled = Not KYZIsOn

                If KYZIsOn = True Then
                    shiftHt = 35
                End If

                For j = 0 To UBound(compCtrl)
                    compCtrl(j).Location = New System.Drawing.Point(compCtrl(j).Location.X, targetY(j) + shiftHt)
                Next

                ' The group box height follows the moved channel selector, its bottom edge plus an
                ' 11 px margin, so the box grows by 35 px when the label is shown.
                gbPowerEnergy.Size = New System.Drawing.Point(gbPowerEnergy.Size.Width, KYZ_Relay_Wh_Channel_Select.Location.Y + KYZ_Relay_Wh_Channel_Select.Size.Height + gbMarginBottom)
            End If
        End If
    End Sub

    Private Sub tabPages_Leave(sender As Object, e As EventArgs) Handles pgeGenInfo.Leave, pgeACV.Leave, pgeACC.Leave, pgeAuxIn.Leave, pgeTrigVolt.Leave, pgeTrigCur.Leave, pgeTrigAux.Leave, pgeEnv1.Leave, pgeTrend.Leave, pgeComm.Leave, pgeEmailOut.Leave, pgeModSnmp.Leave, pgeAdC.Leave, pgeSecurity.Leave, pgeAddTrigCur.Leave, pgeDStream.Leave, pgeMains.Leave, pgeEmailS.Leave, pgeEmailIn.Leave, pgeIOT.Leave
        ' ConfigTab_Selecting reads this flag to refuse the next tab change while the page still
        ' has errors.
        ' Mono's tab control raises its page's Leave again as it leaves itself: one check a move.
        Static pageLeft As Object
        If sender Is pageLeft Then Exit Sub
        pageLeft = sender
        tabLeaveFlag = getLeaveFlag(sender)
        ' BeginInvoke posts the reset to the message queue, so repeated Leave events raised during
        ' the current move are skipped, while a later departure from the same page is checked
        ' again.
        BeginInvoke(Sub() If pageLeft Is sender Then pageLeft = Nothing)
    End Sub

    Private Function getLeaveFlag(sender As Object) As Boolean
        Dim Flag As Boolean = False
        ' Each array lists the boxes validated for one page. The fixed-size arrays below are
        ' filled per case, and slots left unfilled stay Nothing, which invalidField skips.
        Dim csCtrl() As Object = {Nominal_Phase_To_Neutral_Voltage, Nominal_Phase_To_Phase_Voltage, Potential_Transformer_Ratio, Power_Configuration, Nominal_Frequency}
        Dim phCurrents() As TextBox = {I1SN, I2SN, I3SN, I4SN, I5SN, I6SN, I7SN, I8SN, Current_Transformer_Ratio, Neutral_Current_Transformer_Ratio, Earth_Current_Transformer_Ratio, Current_I6_Transformer_Ratio, Current_I7_Transformer_Ratio, Current_I8_Transformer_Ratio, TDD_Available_Current_In_Amps, KYZ_Relay_in_Wh_per_Pulse}
        Dim AddphCurrents() As TextBox = {Current_I9_Transformer_Ratio, Current_I10_Transformer_Ratio, Current_I11_Transformer_Ratio, Current_I12_Transformer_Ratio, Current_I13_Transformer_Ratio, Current_I14_Transformer_Ratio}
        Dim auxIO() As TextBox = {AN1_E_Channel_Ratio, AN2_E_Channel_Ratio, AN3_E_Channel_Ratio, AN4_E_Channel_Ratio}
        Dim comm() As TextBox = {IP_Address, IP_Mask, IP_Gateway, IP_DNS1, IP_DNS2, HTTP_Web_Server_Port, HTTP_Web_Server_Command_Port, FTP_Control_Port, FTP_Data_Port, FTP_Password_1, FTP_Password_2, FTP_Password_3, FTP_Password_4, FTP_Password_5, HTTP_Password, HTTP_Admin_Password}
        Dim snmp() As TextBox = {Modbus_Slave_Device_Address, Modbus_TCP_port, Modbus_Register_Start_Address, SNMP_Port, SNMP_Trap_Server, SNMP_V3_Auth_Password, SNMP_V3_Priv_Password}
        Dim mflk() As TextBox = {Mains_Signaling_Harmonic_In_Hz, Mains_Signaling_Threshold_In_Volts}

        ' Bounds are upper indexes, so svCtrl(22) holds 23 slots, emCtrl(25) holds 26, and so on.
        Dim svCtrl(22) As TextBox
        Dim dsCtrl(11) As TextBox
        Dim TrigCurr(29) As TextBox
        Dim TrigAux(20) As TextBox
        Dim envCtrl(13) As TextBox
        Dim trdCtrl(46) As TextBox
        Dim emCtrl(25) As TextBox

        Dim siteid() As TextBox = {NorreLor_ID, Location_Name, Note_1, Note_2}

        Dim ct As Integer = 0
        Dim ctrl As Object
        ' Validation runs only when NorreLorMode is even. In odd modes Flag stays False and leaving
        ' is never blocked.
        If NorreLorMode Mod 2 = 0 Then

            Select Case sender.name
                Case "pgeGenInfo"
                    Flag = invalidField(sender.name, siteid)
                Case "pgeACV"
                    Flag = invalidField(sender.name, csCtrl)
                Case "pgeACC"
                    Flag = invalidField(sender.name, phCurrents)
                Case "pgeAdC"
                    Flag = invalidField(sender.name, AddphCurrents)
                Case "pgeAuxIn"
                    Flag = invalidField(sender.name, auxIO)
                Case "pgeTrigVolt"
                    ' The source range is inclusive, so entries 5 to 29 (25 entries) are inspected
                    ' and their TextBox members are packed into svCtrl from slot 0.
                    constrainedCopyArray(numericTextBox, 5, svCtrl, 0, 24, GetType(TextBox))
                    Flag = invalidField(sender.name, svCtrl)
                Case "pgeDStream"
                    ' Two ranges share one array: entries 30–39 go into slots 0–9 and entries
                    ' 165–166 into slots 10–11. If the first range yields fewer text boxes, the
                    ' slots in between stay Nothing.
                    constrainedCopyArray(numericTextBox, 30, dsCtrl, 0, 9, GetType(TextBox))
                    constrainedCopyArray(numericTextBox, 165, dsCtrl, 10, 1, GetType(TextBox))
                    Flag = invalidField(sender.name, dsCtrl)
                Case "pgeTrigCur"
                    constrainedCopyArray(numericTextBox, 40, TrigCurr, 0, 23, GetType(TextBox))
                    constrainedCopyArray(numericTextBox, 169, TrigCurr, 24, 5, GetType(TextBox))
                    Flag = invalidField(sender.name, TrigCurr)
                Case "pgeAddTrigCur"
                    ' Same layout as pgeTrigCur, but drawing on table entries 64–87 and 175–180.
                    constrainedCopyArray(numericTextBox, 64, TrigCurr, 0, 23, GetType(TextBox))
                    constrainedCopyArray(numericTextBox, 175, TrigCurr, 24, 5, GetType(TextBox))
                    Flag = invalidField(sender.name, TrigCurr)
                Case "pgeTrigAux"
                    constrainedCopyArray(numericTextBox, 88, TrigAux, 0, 20, GetType(TextBox))
                    Flag = invalidField(sender.name, TrigAux)
                Case "pgeEnv1"
                    ' The two serial-number boxes take the first slots, so the table copy starts
                    ' at slot 2, and entries 106–117 fill slots 2–13.
                    envCtrl(0) = Probe_A_Serial_Number
                    envCtrl(1) = Probe_B_Serial_Number
                    constrainedCopyArray(numericTextBox, 106, envCtrl, 2, 11, GetType(TextBox))
                    Flag = invalidField(sender.name, envCtrl)
                Case "pgeTrend"
                    constrainedCopyArray(numericTextBox, 118, trdCtrl, 0, 46, GetType(TextBox))
                    Flag = invalidField(sender.name, trdCtrl)
                Case "pgeMains"
                    Flag = invalidField(sender.name, mflk)

                Case "pgeComm"
                    Flag = invalidField(sender.name, comm)
                    ' The network check runs only once the individual fields are error-free.
                    ' flagIPFixed result codes 1, 2 and 3 each block leaving with a message, and
                    ' any other value lets the page go. NetworkResult is a form-level field, so
                    ' the code stays readable elsewhere.
                    If Flag = False Then
                        NetworkResult = flagIPFixed()
                        If NetworkResult = 2 Then
                            Flag = True
                            MsgBox("One Or more Of the IP address' fields are empty" & vbCrLf & "Please fill these fields or set IP address method to DHCP", MsgBoxStyle.OkOnly, "Network")
                        ElseIf NetworkResult = 1 Then
                            Flag = True
                            MsgBox("The default gateway and IP address are not on same network segment", MsgBoxStyle.OkOnly, "Network")
                        ElseIf NetworkResult = 3 Then
                            Flag = True
                            MsgBox("The IP address is not valid", MsgBoxStyle.OkOnly, "Network")
                        End If


                    End If
                Case "pgeModSnmp"
                    Flag = invalidField(sender.name, snmp)
                Case "pgeEmailS", "pgeEmailIn", "pgeEmailOut"
                    Dim tmp = ConfigTab.TabPages.Item(sender.name)
                    ' Collects text boxes placed directly on the page and those one level down
                    ' inside GroupBoxes; deeper nesting is not searched.
                    For Each ctrl In tmp.Controls
                        If TypeOf ctrl Is TextBox Then
                            emCtrl(ct) = DirectCast(ctrl, TextBox)
                            ct += 1
                        ElseIf TypeOf ctrl Is GroupBox Then
                            With ctrl
                                For i As Object = 0 To .Controls.Count - 1
                                    If TypeOf .controls(i) Is TextBox Then
                                        emCtrl(ct) = .controls(i)
                                        ct += 1
                                    End If
                                Next
                            End With
                        End If
                    Next
                    Flag = invalidField(sender.name, emCtrl)
                Case "pgeSecurity"
                    ' The Security and IOT pages each depend on one control's error text.
                    Flag = ErrorProvider1.GetError(Display_Passcode) <> ""
                Case "pgeIOT"
                    Flag = ErrorProvider1.GetError(Note_4) <> ""
            End Select
        End If
        ' Stays False when the mode is odd or the page name matches no case.
        Return Flag
    End Function

    ''' <summary>
    ''' Returns True at the first non-Nothing control with non-empty error text. TextBox arrays are
    ''' accepted as Object() through array covariance.
    ''' </summary>
    Private Function invalidField(tabName As String, myBoxes() As Object) As Boolean
        For i = 0 To UBound(myBoxes)
            If myBoxes(i) IsNot Nothing Then
                If ErrorProvider1.GetError(DirectCast(myBoxes(i), Control)) <> "" Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Private Sub constrainedCopyArray(ByVal source() As Limits, ByVal sourceIndex As Integer, ByRef destination As Array, ByVal destinationIndex As Integer, ByVal length As Integer, mtype As Type)
        Dim index As Integer = 0
        ' Inspects length+1 entries starting at sourceIndex. Only boxes whose runtime type is
        ' exactly mtype are stored, packed consecutively from destinationIndex. Their count must
        ' fit in destination, or the index assignment throws.
        For i = sourceIndex To sourceIndex + length
            If source(i).myBox.GetType Is mtype Then
                destination(index + destinationIndex) = source(i).myBox
                index += 1
            End If
        Next
    End Sub

    Private Sub ConfigTab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles ConfigTab.Selecting
        ' Cancels when tabLeaveFlag is True, when majordipFlag equals 1, or when FixVoltConn is
        ' positive; the selection proceeds only when all three are clear.
        If Not (tabLeaveFlag = False AndAlso majordipFlag <> 1) OrElse FixVoltConn > 0 Then
            e.Cancel = True
        End If
    End Sub

    'Highlight select label (tab select) on navigation tree [Label for regular tabs; TreeNode for Trigger tabs]
    Private Sub highlightLabel(isHighlighted As Boolean, item As Object)
        If item IsNot Nothing Then
            Dim tname As Type = item.GetType
            ' The test compares type-name strings, so only objects whose runtime type is named
            ' exactly Label or TreeNode are recoloured; derived types are left unchanged. The
            ' colours are set late-bound.
            If tname.Name = "Label" OrElse tname.Name = "TreeNode" Then
                If isHighlighted Then
                    item.ForeColor = Color.White
                    item.BackColor = Color.DodgerBlue
                Else
                    item.ForeColor = Color.Black
                    item.BackColor = Color.Transparent
                End If
            End If
        End If
    End Sub
#End Region

End Class
