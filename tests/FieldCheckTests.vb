''' <summary>
''' Tests the input checks. A bad value gets an error text in ErrorProvider1 until it is mended, and
''' the checks cover ranges, min and max pairs, ratios, ports, addresses, passwords, e-mails, site
''' names and probe serials. Some checks run as the text changes and others only when focus leaves
''' the box, which TypeAndLeave reproduces. ErrorOf reads the provider, where an empty string means
''' no error. Further tests show that the tree, the communications page and Save refuse to leave a
''' page that still has an error.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class FieldCheckTests

    ''' <summary>
    ''' Shows the page, types text into the box and moves the focus to the tree, as a user leaving
    ''' the box does.
    ''' </summary>
    Private Shared Sub TypeAndLeave(form As PelteMex.Config, page As String, box As TextBox, text As String)
        form.treeConfig.SelectedNode = form.treeConfig.Nodes(page)
        Application.DoEvents()
        ' Focus returns False for a hidden or disabled box, so this assertion catches a box that
        ' is not on the shown page before anything is typed.
        Assert.IsTrue(box.Focus(), box.Name & " cannot take the focus")
        box.Text = text
        ' Moving the focus to the tree makes the box lose it, which is what runs the checks made
        ' on leaving.
        form.treeConfig.Focus()
        Application.DoEvents()
    End Sub

    Private Shared Function ErrorOf(form As PelteMex.Config, box As Control) As String
        ' GetError returns an empty string for a control with no error set.
        Return form.ErrorProvider1.GetError(box)
    End Function

    <Test>
    Public Sub ALetterInANumericBoxTurnsItRedUntilMended()
        Using form = TestSupport.NewWindow()
            Dim box = form.Nominal_Phase_To_Neutral_Voltage
            ' "12a" fails as a number and paints the box red. "0" parses but falls outside 1 to
            ' 1000000. "230" clears both the text and the colour.
            box.Text = "12a"
            StringAssert.StartsWith("Invalid value", ErrorOf(form, box))
            Assert.AreEqual(Drawing.Color.Red, box.BackColor)
            box.Text = "0"
            StringAssert.Contains("from 1 to 1000000", ErrorOf(form, box))
            box.Text = "230"
            Assert.AreEqual("", ErrorOf(form, box))
            Assert.AreEqual(Drawing.SystemColors.Window, box.BackColor)
            ' AUTO is accepted as a value in this maximum-current box.
            form.Max_Current_of_Interest_in_Amps.Text = "AUTO"
            Assert.AreEqual("", ErrorOf(form, form.Max_Current_of_Interest_in_Amps))
            ' The bad text is left in place and only the box is disabled, so a disabled box is
            ' shown to carry no error.
            box.Text = "x"
            box.Enabled = False
            Assert.AreEqual("", ErrorOf(form, box))
        End Using
    End Sub

    <Test>
    Public Sub AMinimumAboveItsMaximumIsRefused()
        Using form = TestSupport.NewWindow()
            form.Max_Volts_of_Interest_in_Percent_of_Nominal.Text = "105"
            form.Min_Volts_of_Interest_in_Percent_of_Nominal.Text = "110"
            Assert.AreEqual("The minimum must not be above the maximum", ErrorOf(form, form.Min_Volts_of_Interest_in_Percent_of_Nominal))
            ' The error sits on the minimum box but is cleared by raising the maximum, so changing
            ' one box of the pair re-checks the other.
            form.Max_Volts_of_Interest_in_Percent_of_Nominal.Text = "120"
            Assert.AreEqual("", ErrorOf(form, form.Min_Volts_of_Interest_in_Percent_of_Nominal))
            ' DVmin/DVmax sit at an odd index, the other parity of isWrongRange.
            form.Dual_Voltage_Mode.Checked = True
            form.DVmin.Text = "90"
            form.DVmax.Text = "80"
            ' For this pair the error lands on DVmax, not on the minimum box.
            Assert.AreEqual("The minimum must not be above the maximum", ErrorOf(form, form.DVmax))
            form.DVmin.Text = "70"
            Assert.AreEqual("", ErrorOf(form, form.DVmax))
        End Using
    End Sub

    <Test>
    Public Sub ARatioNeedsTwoSidesAboveZero()
        Using form = TestSupport.NewWindow()
            Dim box = form.Potential_Transformer_Ratio
            ' A zero side, a non-number and three parts are each refused. The bad text is passed
            ' as the assertion message.
            For Each bad In {"1:0", "a:1", "1:2:3"}
                TypeAndLeave(form, "pgeACV", box, bad)
                StringAssert.StartsWith("Invalid ratio", ErrorOf(form, box), bad)
            Next
            TypeAndLeave(form, "pgeACV", box, "100:5")
            Assert.AreEqual("", ErrorOf(form, box))
        End Using
    End Sub

    <Test>
    Public Sub MajorDipLevelsMustFallAndKeepTheirPage()
        Using form = TestSupport.NewWindow()
            form.Major_Dip_Threshold_Settings.Text = "ON"
            TypeAndLeave(form, "pgeTrigVolt", form.Major_Dip_Threshold_Level_1_Duration_in_Seconds, "1")
            TypeAndLeave(form, "pgeTrigVolt", form.Major_Dip_Threshold_Level_1_in_Percent, "70")
            ' Level 2's duration of 0 breaks the above-0 rule, and its 80 percent does not fall
            ' below level 1's 70. The later 2 seconds and 50 percent satisfy both rules.
            TypeAndLeave(form, "pgeTrigVolt", form.Major_Dip_Threshold_Level_2_Duration_in_Seconds, "0")
            TypeAndLeave(form, "pgeTrigVolt", form.Major_Dip_Threshold_Level_2_in_Percent, "80")
            StringAssert.StartsWith("Each major dip level", ErrorOf(form, form.Major_Dip_Threshold_Level_2_in_Percent))
            StringAssert.StartsWith("The duration must be above 0", ErrorOf(form, form.Major_Dip_Threshold_Level_2_Duration_in_Seconds))
            ' While those errors stand, choosing another node must leave pgeTrigVolt shown.
            form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTime")
            Assert.AreEqual("pgeTrigVolt", form.ConfigTab.SelectedTab.Name)
            TypeAndLeave(form, "pgeTrigVolt", form.Major_Dip_Threshold_Level_2_Duration_in_Seconds, "2")
            TypeAndLeave(form, "pgeTrigVolt", form.Major_Dip_Threshold_Level_2_in_Percent, "50")
            Assert.AreEqual("", ErrorOf(form, form.Major_Dip_Threshold_Level_2_in_Percent))
            Assert.AreEqual("", ErrorOf(form, form.Major_Dip_Threshold_Level_2_Duration_in_Seconds))
            form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTime")
            Assert.AreEqual("pgeTime", form.ConfigTab.SelectedTab.Name)
        End Using
    End Sub

    <Test>
    Public Sub PortsUrlsAndPasswordsAreCheckedAsTyped()
        Using form = TestSupport.NewWindow()
            ' 65536 is above the largest port, 65535, and "8o" holds a letter.
            For Each bad In {"65536", "8o"}
                form.FTP_Control_Port.Text = bad
                StringAssert.StartsWith("Invalid port", ErrorOf(form, form.FTP_Control_Port), bad)
            Next
            form.FTP_Control_Port.Text = "21"
            Assert.AreEqual("", ErrorOf(form, form.FTP_Control_Port))

            ' A name with spaces, an octet of 300 and an ftp scheme are refused, while a dotted
            ' host name, an IPv4 address, an https URL and empty text pass.
            For Each bad In {"pool ntp org", "300.1.1.1", "ftp://host"}
                form.NTP_Server.Text = bad
                StringAssert.StartsWith("Invalid address", ErrorOf(form, form.NTP_Server), bad)
            Next
            For Each good In {"pool.ntp.org", "192.168.1.10", "https://time.example.com/ntp", ""}
                form.NTP_Server.Text = good
                Assert.AreEqual("", ErrorOf(form, form.NTP_Server), good)
            Next

            Dim pass = form.NorreLor_Email_Password
            ' In VB the doubled quote is one quote character, so the three bad passwords hold a
            ' space, a quote, and 33 characters.
            For Each bad In {"two words", "q""uote", New String("x"c, 33)}
                pass.Text = bad
                StringAssert.StartsWith("Invalid password", ErrorOf(form, pass), bad)
            Next
            pass.Enabled = False
            Assert.AreEqual("", ErrorOf(form, pass))
            pass.Enabled = True
            pass.Text = "S3cret!"
            Assert.AreEqual("", ErrorOf(form, pass))
        End Using
    End Sub

    <Test>
    Public Sub EmailsAreCheckedOnLeaveAndTheSummaryNeedsARecipient()
        Using form = TestSupport.NewWindow()
            TypeAndLeave(form, "pgeEmailOut", form.Email_To_1, "name@example")
            StringAssert.StartsWith("Invalid e-mail address", ErrorOf(form, form.Email_To_1))
            TypeAndLeave(form, "pgeEmailOut", form.Email_To_1, "name@example.com")
            Assert.AreEqual("", ErrorOf(form, form.Email_To_1))

            form.Enable_Event_Summary_Email.Checked = True
            TypeAndLeave(form, "pgeEmailOut", form.Event_Summary_Email_CC_1, "boss@example.com")
            StringAssert.StartsWith("The event summary needs at least one To recipient", ErrorOf(form, form.Event_Summary_Email_To_1))
            TypeAndLeave(form, "pgeEmailOut", form.Event_Summary_Email_To_3, "ops@example.com")
            Assert.AreEqual("", ErrorOf(form, form.Event_Summary_Email_To_1))
        End Using
    End Sub

    <Test>
    Public Sub SiteNamesAndProbeSerialsAreCheckedOnLeave()
        Using form = TestSupport.NewWindow()
            TypeAndLeave(form, "pgeGenInfo", form.Location_Name, "Plant=2")
            StringAssert.StartsWith("The following characters are not valid", ErrorOf(form, form.Location_Name))
            TypeAndLeave(form, "pgeGenInfo", form.Location_Name, "Plant 2")
            Assert.AreEqual("", ErrorOf(form, form.Location_Name))

            TypeAndLeave(form, "pgeEnv1", form.Probe_A_Serial_Number, "X123")
            StringAssert.StartsWith("Invalid Serial Number", ErrorOf(form, form.Probe_A_Serial_Number))
            TypeAndLeave(form, "pgeEnv1", form.Probe_A_Serial_Number, "E3001234")
            TypeAndLeave(form, "pgeEnv1", form.Probe_B_Serial_Number, "E3001234")
            Assert.AreEqual("", ErrorOf(form, form.Probe_A_Serial_Number))
            StringAssert.Contains("same serial number", ErrorOf(form, form.Probe_B_Serial_Number))
            TypeAndLeave(form, "pgeEnv1", form.Probe_A_Serial_Number, "E3001235")
            Assert.AreEqual("", ErrorOf(form, form.Probe_B_Serial_Number))
        End Using
    End Sub

    <Test>
    Public Sub AFixedAddressIsCheckedOnLeavingTheCommunicationsPage()
        Using form = TestSupport.NewWindow()
            form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeComm")
            form.IP_Address_Method.Text = "FIXED"
            form.IP_Gateway.Text = "192.168.2.1"
            ' Each tuple holds the address, the mask and the text the message must contain, where
            ' empty means no message and the page may be left. With a 24-bit mask the address and
            ' the gateway differ in the third octet, so they fall on different segments; the
            ' 16-bit mask covers only the two octets they share. The valid case comes last,
            ' because once pgeTime is shown the address box could no longer take the focus.
            For Each item In {Tuple.Create("192.168.1.10", "", "fields are empty"), Tuple.Create("192.168.1.10", "255.255.255.0", "not on same network segment"),
                              Tuple.Create("192.168.1.300", "255.255.0.0", "IP address is not valid"), Tuple.Create("192.168.1.10", "255.255.0.0", "")}
                form.IP_Address.Text = item.Item1
                form.IP_Mask.Text = item.Item2
                ' Focusing the address box makes the later page change a leave from it.
                Assert.IsTrue(form.IP_Address.Focus())
                Dim seen = TestSupport.Answering(DialogResult.OK, Sub()
                                          form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTime")
                                          Application.DoEvents()
                                      End Sub)
                If item.Item3 = "" Then
                    Assert.AreEqual("pgeTime", form.ConfigTab.SelectedTab.Name)
                Else
                    ' The joined texts of all shown messages go into the failure message.
                    Assert.AreEqual(1, seen.Count, item.Item3 & ": " & String.Join("|", seen))
                    StringAssert.Contains(item.Item3, seen(0))
                    Assert.AreEqual("pgeComm", form.ConfigTab.SelectedTab.Name)
                End If
            Next
        End Using
    End Sub

    <Test>
    Public Sub APageWithAnErrorCannotBeLeftFromTheTree()
        Using form = TestSupport.NewWindow()
            ' The mains events box is ticked first, because the first test expects a disabled box
            ' to carry no error.
            form.Mains_Signaling_Events.Checked = True
            For Each item In {Tuple.Create("pgeACV", form.Nominal_Phase_To_Neutral_Voltage, "230"), Tuple.Create("pgeMains", form.Mains_Signaling_Threshold_In_Volts, "10")}
                TypeAndLeave(form, item.Item1, item.Item2, "abc")
                ' With a bad value, both the tab and the tree's selected node must stay on the
                ' page. After the good value is typed, the same choice must go through.
                form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTime")
                Assert.AreEqual(item.Item1, form.ConfigTab.SelectedTab.Name)
                Assert.AreEqual(item.Item1, form.treeConfig.SelectedNode.Name)
                TypeAndLeave(form, item.Item1, item.Item2, item.Item3)
                form.treeConfig.SelectedNode = form.treeConfig.Nodes("pgeTime")
                Assert.AreEqual("pgeTime", form.ConfigTab.SelectedTab.Name)
            Next
        End Using
    End Sub

    <Test>
    Public Sub SaveNamesThePageToFixAndDoesNotWrite()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "FieldCheckTests", "Setup.ini")
        ' File.Delete does nothing for a missing file but throws when its folder is missing, so
        ' the folder is created first. The file is removed so the final File.Exists check can only
        ' see a new write.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.Delete(path)
        Using form = TestSupport.NewWindow()
            TypeAndLeave(form, "pgeTrend", form.Min_Volts_of_Interest_in_Percent_of_Nominal, "9x")
            ' The status label is given the temp path and the Save item is enabled, because
            ' PerformClick raises no click on a disabled item. The final check then looks at the
            ' file a save would write.
            form.myStatusLabel1.Text = "Editing " & path
            form.mSave.Enabled = True
            Dim seen = TestSupport.Answering(DialogResult.OK, Sub() form.mSave.PerformClick())
            ' The page is named by its Text.
            Assert.AreEqual(1, seen.Count)
            StringAssert.StartsWith("Please fix entries In " & form.pgeTrend.Text & " section", seen(0))
            Assert.AreEqual("pgeTrend", form.treeConfig.SelectedNode.Name)
            Assert.IsFalse(IO.File.Exists(path))
        End Using
    End Sub

End Class
