''' <summary>
''' Tests the communications settings: the two mirrored copies of the network fields, the FTP user
''' tabs that will not change while a box has an error, options that enable their dependent fields,
''' the mail provider's SMTP address, the DS_ choices and the acquisition mode. Each test opens a
''' window through TestSupport.NewWindow inside Using, so the window is disposed at the end. It then
''' sets controls directly and asserts on others, relying on the form's change handlers running as
''' each property is set. The Apartment attribute runs each test on an STA thread, which Windows
''' Forms controls need.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class CommunicationTests

    <Test>
    Public Sub BothCopiesOfTheNetworkSettingsStayEqual()
        Using form = TestSupport.NewWindow()
            ' Two values go into the second copies and two into the first, so the mirroring is
            ' checked in both directions.
            form.IP_Address2.Text = "192.168.1.20"
            form.IP_DNS22.Text = "8.8.4.4"
            form.IP_Gateway.Text = "192.168.1.1"
            form.IP_Address_Method.SelectedIndex = 1
            Assert.AreEqual("192.168.1.20", form.IP_Address.Text)
            Assert.AreEqual("8.8.4.4", form.IP_DNS2.Text)
            Assert.AreEqual("192.168.1.1", form.IP_Gateway2.Text)
            Assert.AreEqual(1, form.IP_Address_Method2.SelectedIndex)
        End Using
    End Sub

    <Test>
    Public Sub AnFtpUserTabWithAnErrorCannotBeLeft()
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgeComm
            ' With an error text on FTP_Password_1, the switch to tab 2 is expected to be undone
            ' and go back to 0. Setting the empty text clears the error, and the same switch then
            ' stands.
            PelteMex.Config.setErrorProvider(form.ErrorProvider1, form.FTP_Password_1, "Invalid password")
            form.FTP_tab.SelectedIndex = 2
            Assert.AreEqual(0, form.FTP_tab.SelectedIndex)
            PelteMex.Config.setErrorProvider(form.ErrorProvider1, form.FTP_Password_1, "")
            form.FTP_tab.SelectedIndex = 2
            Assert.AreEqual(2, form.FTP_tab.SelectedIndex)
        End Using
    End Sub

    <Test>
    Public Sub FtpSecurityOffersItsProtocolOnlyWhenRequired()
        Using form = TestSupport.NewWindow()
            ' The box is ticked first so that the untick is a real change, because Checked raises
            ' CheckedChanged only when the value differs.
            form.chkRequire_FTP_Security.Checked = True
            form.chkRequire_FTP_Security.Checked = False
            Assert.IsFalse(form.cboRequire_FTP_Security.Enabled)
            form.chkRequire_FTP_Security.Checked = True
            Assert.IsTrue(form.cboRequire_FTP_Security.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub AProviderFillsItsSmtpServerAndOtherKeepsTheUsers()
        Using form = TestSupport.NewWindow()
            ' Index 1 is expected to write its own server address, and index 0 must leave an
            ' address the user typed in place.
            form.cbEmail_Client_1_Provider.SelectedIndex = 1
            Assert.AreEqual("smtp.gmail.com", form.SMTP_Server_Address.Text)
            form.SMTP_Server_Address.Text = "mail.example.org"
            form.cbEmail_Client_1_Provider.SelectedIndex = 0
            Assert.AreEqual("mail.example.org", form.SMTP_Server_Address.Text)
        End Using
    End Sub

    <Test>
    Public Sub EmailCommandsOfferThePopMailbox()
        Using form = TestSupport.NewWindow()
            form.Email_Commands.Checked = True
            form.Email_Commands.Checked = False
            Assert.IsFalse(form.POP_Email_Server_Address.Enabled OrElse form.POP_Email_Server_Port.Enabled)
            form.Email_Commands.Checked = True
            Assert.IsTrue(form.POP_Email_Server_Address.Enabled AndAlso form.POP_Email_Server_Port.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub DriveScanChoicesSetModelRatiosAndNetwork()
        Using form = TestSupport.NewWindow()
            ' Model index 2 gives DS-2, and CT ratio index 1 gives 10:1 on both current ratio
            ' boxes. Ratio index 2 gives 100:1 on the AN3 channel. Comm index 1 disables
            ' IP_Address2, and index 0 enables it again.
            form.DS_model.SelectedIndex = 2
            form.DS_CT_ratio.SelectedIndex = 1
            form.DS_PT_AN_ratio.SelectedIndex = 2
            form.DS_Comm.SelectedIndex = 1
            Assert.AreEqual("DS-2", form.DriveScan_Model.Text)
            Assert.AreEqual("10:1", form.Current_I11_Transformer_Ratio.Text)
            Assert.AreEqual("10:1", form.Current_I6_Transformer_Ratio2.Text)
            Assert.AreEqual("100:1", form.AN3_E_Channel_Ratio.Text)
            Assert.IsFalse(form.IP_Address2.Enabled)
            form.DS_Comm.SelectedIndex = 0
            Assert.IsTrue(form.IP_Address2.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub TheAcquisitionModeSetsTheMeasurementMode()
        Using form = TestSupport.NewWindow(True)
            form.rdLowLatency.Checked = True
            Assert.AreEqual(1, form.PMU_Measurement_Mode.SelectedIndex)
            form.rdHighAccuracy.Checked = True
            Assert.AreEqual(0, form.PMU_Measurement_Mode.SelectedIndex)
        End Using
    End Sub

End Class
