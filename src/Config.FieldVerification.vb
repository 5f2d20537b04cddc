' Validates input on the configuration form and marks bad fields with a red background and an
' error icon. addFieldVerification attaches Leave, TextChanged and EnabledChanged handlers to the
' boxes held in numericTextBox, Ports, emails, URLs and passwords, finding the numeric groups by
' box name, so those arrays must be filled before it runs. Each handler first clears the sender's
' error through setErrorProvider and sets a message only when its check fails. isWrongRange
' compares neighbouring entries of numericTextBox, so that array's order decides which boxes are
' checked against each other.
Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared against the running assembly name to decide whether the extra non-empty checks are
    ''' attached.
    ''' </summary>
    Const NORRELOR3CONF_GE = "GE NorreLor 3 Configurator"
    Private NorreLorMode As Integer
    Private URLs As TextBox()
    Private Ports As Object()
    Private emails As TextBox()
    Private passwords As TextBox()
    ''' <summary>
    ''' Order matters: addFieldVerification picks slices by box name, and isWrongRange pairs
    ''' neighbouring entries.
    ''' </summary>
    Private numericTextBox As Limits()

    Friend WithEvents Probe_B_Serial_Number As System.Windows.Forms.TextBox
    Friend WithEvents Probe_A_Serial_Number As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

    'note each control has to have a unique name
    '--------------------------------------------------------------------------------------------------------------------
    Private Sub checkStrings(sender As Object, e As EventArgs) Handles Note_1.Leave, Note_2.Leave, Location_Name.Leave, NorreLor_ID.Leave
        ' A double-quote character, tested like the others and listed last in the error message.
        Dim invalidChar As Char = """"c
        Dim SpecialCharacters As String() = {"=", "\", "`", invalidChar}
        ' Clearing first lets a corrected field lose its red mark; the error is set again only for
        ' a visible control that still fails.
        setErrorProvider(ErrorProvider1, sender, "")
        If IsSpecialChar(sender.text, SpecialCharacters) And sender.visible = True Then
            setErrorProvider(ErrorProvider1, sender, "The following characters are not valid:" + vbCrLf + "=" + vbCrLf + "\" + vbCrLf + "`" + vbCrLf + invalidChar)
        End If
    End Sub
    ''' <summary>
    ''' An empty message resets the background to the system window colour and any other text paints
    ''' it red; the icon alignment is reapplied on every call. The properties are reached through
    ''' late binding, so any control with BackColor can be passed.
    ''' </summary>
    Public Shared Sub setErrorProvider(ByRef err As ErrorProvider, ByRef txtObj As Object, errMsg As String, Optional alignment As ErrorIconAlignment = ErrorIconAlignment.MiddleRight)
        If errMsg = "" Then
            txtObj.backcolor = System.Drawing.SystemColors.Window
        Else
            txtObj.backcolor = Color.Red
        End If
        err.SetError(txtObj, errMsg)
        err.SetIconAlignment(txtObj, alignment)
    End Sub
    ''' <summary>
    ''' Returns on the first match, so "a=b" gives True at "="; an empty character list gives False.
    ''' </summary>
    Private Function IsSpecialChar(input As String, specialCharacters As String()) As Boolean
        For Each specialChar As String In specialCharacters
            If input.Contains(specialChar) Then
                Return True ' Found a special character
            End If
        Next
        Return False ' No special characters found
    End Function
    Private Sub ENV_Probes_Serial_Number_Leave(sender As Object, e As EventArgs) Handles Probe_B_Serial_Number.Leave, Probe_A_Serial_Number.Leave
        Dim quoteMark As String = """"
        setErrorProvider(ErrorProvider1, sender, "")
        ' An empty serial is not flagged, so the field may be left blank.
        If Not checkSerial(sender, 8, "E") And sender.text.length > 0 And sender.visible = True Then
            setErrorProvider(ErrorProvider1, sender, "Invalid Serial Number" + vbCrLf + "Serial number format is " + quoteMark + "E" + quoteMark + " followed by 7 digits, (e.g. E3001234)")
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------
    'If adding a field add it here. It will automatically verify it during leave and focus change. If will also show it in red
    Private Sub addFieldVerification()
        Dim firstIndex As Integer
        Dim lastIndex As Integer
        Dim myBox As TextBox

        ' Every entry before Potential_Transformer_Ratio gets the plain numeric checks; if that
        ' name is absent, FindIndex returns -1 and the loop runs zero times.
        firstIndex = Array.FindIndex(numericTextBox, Function(f) f.myBox.name = "Potential_Transformer_Ratio")
        For temp = 0 To firstIndex - 1
            If TypeOf (numericTextBox(temp).myBox) Is TextBox Then
                myBox = numericTextBox(temp).myBox
                AddHandler myBox.TextChanged, AddressOf checkNumericTextboxes
                AddHandler myBox.Leave, AddressOf checkNumericTextboxes
                AddHandler myBox.EnabledChanged, AddressOf checkNumericTextboxes
            End If
        Next

        'if pubbe 3 mode then check Current_I14_Transformer_Ratio
        If NorreLorMode = 1 Then
            lastIndex = Array.FindIndex(numericTextBox, Function(f) f.myBox.name = "Current_I14_Transformer_Ratio")
        Else
            lastIndex = Array.FindIndex(numericTextBox, Function(f) f.myBox.name = "AN8DASH8_Ratio")
        End If


        ' The ratio range runs from Potential_Transformer_Ratio through
        ' Current_I14_Transformer_Ratio when NorreLorMode is 1, otherwise through AN8DASH8_Ratio, so
        ' any ratio box must sit inside that slice.
        For temp = firstIndex To lastIndex
            myBox = numericTextBox(temp).myBox
                AddHandler myBox.Leave, AddressOf Check_Ratios
        Next

        firstIndex = Array.FindIndex(numericTextBox, Function(f) f.myBox.name = "Major_Dip_Threshold_Level_1_in_Percent")
        lastIndex = Array.FindIndex(numericTextBox, Function(f) f.myBox.name = "Major_Dip_Threshold_Level_4_Duration_in_Seconds")
        ' The dip fields and pgeTrigVolt get the majorDipFields handler only when both ends of the
        ' range are found.
        If firstIndex <> -1 AndAlso lastIndex <> -1 Then
            For temp = firstIndex To lastIndex
                myBox = numericTextBox(temp).myBox
                    AddHandler myBox.Leave, AddressOf majorDipFields
            Next
            AddHandler pgeTrigVolt.Leave, AddressOf majorDipFields
        End If

        For temp = 0 To UBound(Ports)
            ' Ports holds Objects, so only the entries that are TextBoxes get handlers.
            If TypeOf (Ports(temp)) Is TextBox Then
                    myBox = Ports(temp)

                    AddHandler myBox.TextChanged, AddressOf checkPorts
                AddHandler myBox.Leave, AddressOf checkPorts
            End If
        Next

        For temp = 0 To UBound(emails)
            myBox = emails(temp)
            ' Email boxes are checked only on Leave, while URLs and passwords also react to
            ' TextChanged.
            AddHandler myBox.Leave, AddressOf checkEmails
        Next

        For temp = 0 To UBound(URLs)
            myBox = URLs(temp)
            AddHandler myBox.Leave, AddressOf checkURLs
            AddHandler myBox.TextChanged, AddressOf checkURLs
        Next

        For temp = 0 To UBound(passwords)
            myBox = passwords(temp)
            AddHandler myBox.Leave, AddressOf checkPasswords
            AddHandler myBox.EnabledChanged, AddressOf checkPasswords
            AddHandler myBox.TextChanged, AddressOf checkPasswords
        Next

        ' Note_4 and IOT_BLE_Email_Inst must be non-empty only in the build whose assembly name
        ' matches NORRELOR3CONF_GE.
        If My.Application.Info.AssemblyName = NORRELOR3CONF_GE Then
            AddHandler Note_4.Leave, AddressOf checkEmptyText
            AddHandler Note_4.TextChanged, AddressOf checkEmptyText
            AddHandler IOT_BLE_Email_Inst.Leave, AddressOf checkEmptyText
            AddHandler IOT_BLE_Email_Inst.TextChanged, AddressOf checkEmptyText
        End If

        ' Both probe serial boxes share one handler, so leaving either one runs checkSameText.
        AddHandler Probe_A_Serial_Number.Leave, AddressOf checkSameText
        AddHandler Probe_B_Serial_Number.Leave, AddressOf checkSameText
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------
    Private Function isWrongRange(numBox() As Limits, index As Integer, isEvenIndex As Boolean, isBiggerthan As Boolean) As Boolean
        Dim lowVal As Integer
        If isEvenIndex Then
            If index Mod 2 = 0 Then
                lowVal = index
            Else
                lowVal = index - 1
            End If
        Else
            If index Mod 2 = 1 Then
                lowVal = index
            Else
                lowVal = index - 1
            End If
        End If
        ' If either text is not numeric, the pair is not judged, and both marks are cleared below.
        If IsNumeric(numBox(lowVal).myBox.text) AndAlso IsNumeric(numBox(lowVal + 1).myBox.text) Then
            If isBiggerthan = True Then
                ' Example: entries holding 10 and 20 with isBiggerthan True give 10 < 20, so the
                ' pair is wrong.
                If CDec(numBox(lowVal).myBox.text) < CDec(numBox(lowVal + 1).myBox.text) OrElse CDec(numBox(index).myBox.text) < 0 Then
                    ' Returning here skips the clearing below, so any existing marks on the pair
                    ' stay.
                    Return True
                End If

            Else
                If CDec(numBox(lowVal).myBox.text) > CDec(numBox(lowVal + 1).myBox.text) OrElse CDec(numBox(index).myBox.text) < 0 Then
                    Return True
                End If
            End If
        End If
        ' Reached when the pair is in order or not numeric, so both boxes lose their error mark.
        setErrorProvider(ErrorProvider1, numBox(lowVal).myBox, "")
        setErrorProvider(ErrorProvider1, numBox(lowVal + 1).myBox, "")
        Return False
    End Function
End Class
