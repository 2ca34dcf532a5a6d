''' <summary>
''' Sets the telegram mode buttons, lists and boxes as a user would, and checks the fields each mode
''' shows, the data and signature texts the form computes, and the bytes Break/Load writes into
''' Transmitted. With no port open, Load answers the break's message box, so these tests need no
''' device; the theory rows compare whole telegrams.
''' </summary>
Public Class TelegramTests
    <Fact>
    Public Sub EachTelegramModeShowsItsOwnFieldsAndPresets()
        WithForm(
            Sub(Form)
                Form.Transmitted.Text = "41"
                Form.LocalAttWriteSelect.Checked = True
                ' Switching mode clears whatever was typed into Transmitted.
                Assert.Equal("", Form.Transmitted.Text)
                Assert.Equal({"0111 111", "HourCounter0", "FF FF FF FF", "F FF FF"}, {Form.Code.Text, Form.Attribute.Text, Form.Data.Text, Form.Signature.Text})
                Assert.Equal(16, Form.Attribute.Items.Count)
                Assert.True(Form.AttBase.Visible And Form.PNSID.Visible And Not Form.Local.Visible)

                Form.LocalAttPollSelect.Checked = True
                Assert.Equal("1111 111", Form.Code.Text)
                Assert.False(Form.Data.Visible Or Form.Signature.Visible Or Form.Bit0.Visible)

                Form.Broadcast36.Checked = True
                Assert.Equal({"00 00 00 00", "FF FF FF FF", "0 1D 86"}, {Form.Data.Text, Form.SelectedColor.Text, Form.Signature.Text})
                Assert.True(Form.RedBar.Visible And Form.Intensity.Visible And Form.Local.Visible And Not Form.Attribute.Visible)

                Form.Broadcast20.Checked = True
                Assert.Equal({"00 00", "FF FF"}, {Form.Data.Text, Form.SelectedColor.Text})
                Assert.True(Form.BlueBar.Visible And Form.WhiteBar.Visible And Not Form.RedBar.Visible And Not Form.GreenBar.Visible)

                Form.BroadcastBoolean.Checked = True
                Assert.True(Form.AutoSignature.Visible And Form.Bit0.Visible And Not Form.Data.Visible And Not Form.BlueBar.Visible)

                Form.PollSelect.Checked = True
                Assert.True(Form.PNSID.Visible And Not Form.Signature.Visible And Not Form.Bit0.Visible)

                Form.AsciiHexSelect.Checked = True
                Assert.False(Form.PNSID.Visible Or Form.Attribute.Visible Or Form.Data.Visible Or Form.Code.Visible)

                Form.GlobalAttSelect.Checked = True
                Assert.Equal({"0000 0000 0000 0", "Time0", "0 0C 80"}, {Form.Code.Text, Form.Attribute.Text, Form.Signature.Text})
                ' The global mode's attribute list is exactly the names of the form's GlobalAtt
                ' enumeration, in order.
                Assert.Equal([Enum].GetNames(GetType(MaxiTesterExar.GlobalAtt)), Form.Attribute.Items.Cast(Of String))
                Assert.True(Form.Data.Visible And Not Form.AttBase.Visible And Not Form.PNSID.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub DataAndSignatureFollowTheChoices()
        WithForm(
            Sub(Form)
                ' The window starts in the global mode, so Free5 here is a global attribute.
                Form.Attribute.Text = "Free5"
                Assert.Equal({"FF FF FF FF", "0 0D A2"}, {Form.Data.Text, Form.Signature.Text})

                Form.BroadcastBoolean.Checked = True
                Form.PNSID.SelectedItem = "Q5"
                Assert.Equal("0 1D CA", Form.Signature.Text)
                Form.DataType.SelectedItem = "UFIX"
                Assert.Equal("0 00 4A", Form.Signature.Text)
                Form.AutoSignature.Checked = False
                ' With AutoSignature off the signature carries the data type's own code, 0 00 7F
                ' for UFIX, as in the rows further down.
                Assert.Equal("0 00 7F", Form.Signature.Text)
                Form.Signature.Text = ""
                Form.TelegramNumber.Text = "1"
                ' Changing the telegram number rewrites the cleared Signature box with the same
                ' value, so an edit there does not last.
                Assert.Equal("0 00 7F", Form.Signature.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub BreakLoadBreaksThenWritesTheTelegram()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    Form.BroadcastBoolean.Checked = True
                    Form.PNSID.SelectedItem = "Q5"
                    Form.Bit1.Checked = True
                    Form.BreakLoadButton.PerformClick()
                    ' Break/Load only sends the break; the telegram goes to Transmitted, where
                    ' Bit1 turns the byte after 00 2F from 00 to 40, and the last bytes match the
                    ' signature 0 1D CA shown for these choices.
                    Assert.Equal("00", ReadDevice(Device))
                    Assert.Equal("00 2F 40 1D CA", Form.Transmitted.Text)
                End Using
            End Sub)
    End Sub

    ''' <summary>Break / Load with no port open: the break's message is answered.</summary>
    Private Function Load(Form As MaxiTesterExar) As String
        Answering(Sub() Form.BreakLoadButton.PerformClick())
        ' Poll telegrams end in a blank after their last pair, as the rows below show; the other
        ' modes do not.
        Return Form.Transmitted.Text
    End Function

    <Theory>
    <InlineData("Q5", False, "00 2F ")>
    <InlineData("O7", False, "7D 07 ")>
    <InlineData("", False, "7D FF ")>
    <InlineData("q11", False, "00 5F ")>
    <InlineData("Q5", True, "80 2F ")>
    Public Sub PnsIdEntersThePoll(PNS As String, Local As Boolean, Expected As String)
        WithForm(
            Sub(Form)
                Form.PollSelect.Checked = True
                Form.PNSID.Text = PNS
                Form.Local.Checked = Local
                Assert.Equal(Expected, Load(Form))
            End Sub)
    End Sub

    <Theory>
    <InlineData("GlobalAttSelect", "Password1", "", "", "", "00 01 7F FF FE FF 0F FF FE")>
    <InlineData("GlobalAttSelect", "Password2Speed", "", "", "", "00 02 7F FF FD FF 0F FF FD")>
    <InlineData("GlobalAttSelect", "Password3Speed", "", "", "", "00 03 7F FF FC FB 0F FF FC")>
    <InlineData("GlobalAttSelect", "Free4", "", "", "03", "00 04 FF FF FF FF 90 0D ED")>
    <InlineData("BroadcastBoolean", "", "Q5", "L", "", "80 2F 00 1D CA")>
    <InlineData("Broadcast20", "", "Q5", "L", "2", "80 2F 00 00 20 1D CA")>
    <InlineData("Broadcast36", "", "Q5", "", "", "00 2F 00 00 00 00 00 1D CA")>
    <InlineData("LocalAttPollSelect", "HourCounter0", "O255", "63", "", "FF F8 7D FF ")>
    <InlineData("LocalAttPollSelect", "ValueID4", "O255", "0", "", "FE 02 7D FF ")>
    <InlineData("LocalAttWriteSelect", "ConsumedValue2", "O3", "63", "1", "7F F9 7D 03 FF FF FF FF 4F FF FE")>
    Public Sub LoadWritesTheTelegramOfTheMode(Mode As String, Attribute As String, PNS As String, BaseOrLocal As String, Bits As String, Expected As String)
        WithForm(
            Sub(Form)
                ' Passwords 1, 2 and 3 are set in every row, so the password rows carry them:
                ' Password1's data 7F FF FE FF matches the password-1 row of the parity test
                ' below.
                Form.Password1.Text = "1"
                Form.Password2.Text = "2"
                Form.Password3.Text = "3"
                CType(Form.Controls(Mode), RadioButton).Checked = True
                If PNS <> "" Then Form.PNSID.SelectedItem = PNS
                If Attribute <> "" Then Form.Attribute.Text = Attribute
                ' Any value other than L goes into AttBase, including the empty text of the global
                ' rows.
                If BaseOrLocal = "L" Then Form.Local.Checked = True Else Form.AttBase.Text = BaseOrLocal
                ' Each character of Bits checks the box named Bit plus that character, so "03"
                ' checks Bit0 and Bit3.
                For Each Bit In Bits
                    CType(Form.Controls("Bit" & Bit), CheckBox).Checked = True
                Next
                Assert.Equal(Expected, Load(Form))
            End Sub)
    End Sub

    <Fact>
    Public Sub Time0PacksTheTypedDateAndTime()
        WithForm(
            Sub(Form)
                Form.Data.Text = New Date(2026, 1, 8, 14, 30, 45).ToString()
                ' The typed date and time land in the four bytes after 00 00, followed by 00 0C
                ' 80, the signature the Time0 default shows.
                Assert.Equal("00 00 43 9E B4 00 00 0C 80", Load(Form))
            End Sub)
    End Sub

    <Theory>
    <InlineData("Password1", "9600", "0", "FF FF FF FF", "F FF FF")>
    <InlineData("Password1", "9600", "1", "7F FF FE FF", "F FF FE")>
    <InlineData("Password2Speed", "9600", "0", "7F FF FF FB", "F FF FF")>
    <InlineData("Password2Speed", "1200", "1", "FF FF FE FE", "F FF FE")>
    <InlineData("Password3Speed", "9600", "0", "7F FF FF FB", "F FF FF")>
    <InlineData("Password3Speed", "9600", "1", "FF FF FE FB", "F FF FE")>
    Public Sub PasswordAttributesCarryTheComplementWithEvenParity(Attribute As String, Rate As String, Password As String, Data As String, Signature As String)
        WithForm(
            Sub(Form)
                Form.BaudRateBox.SelectedItem = Rate
                Form.Password1.Text = Password
                Form.Password2.Text = Password
                Form.Password3.Text = Password
                Form.Attribute.Text = Attribute
                Assert.Equal({Data, Signature}, {Form.Data.Text, Form.Signature.Text})
            End Sub)
    End Sub

    <Theory>
    <InlineData("ErrorWord3", "F FF FE")>
    <InlineData("ValueID4", "F FF FD")>
    <InlineData("Hardware1Setup9", "F FF FD")>
    <InlineData("Hardware2Setup10", "F FF FC")>
    Public Sub LocalAttributesAreSignedWithTheirPassword(Attribute As String, Signature As String)
        WithForm(
            Sub(Form)
                Form.LocalAttWriteSelect.Checked = True
                Form.Password1.Text = "1"
                Form.Password2.Text = "2"
                Form.Password3.Text = "3"
                Form.Attribute.Text = Attribute
                Assert.Equal(Signature, Form.Signature.Text)
            End Sub)
    End Sub

    <Theory>
    <InlineData("UFIX", "0 00 7F")>
    <InlineData("SFIX", "0 00 FF")>
    <InlineData("UFIXBCD", "0 01 7F")>
    <InlineData("SFIXBCD", "0 01 FF")>
    <InlineData("UBCD", "0 02 7F")>
    <InlineData("SBCD", "0 02 FF")>
    <InlineData("FLOAT", "0 03 FF")>
    <InlineData("STRING8", "0 0B 7F")>
    <InlineData("STRING16", "0 0B FF")>
    <InlineData("TIME", "0 0C FF")>
    <InlineData("PATTERN", "0 0D FF")>
    <InlineData("LAMPCTRL", "0 1D FF")>
    <InlineData("PRAW", "0 0E 7F")>
    <InlineData("NRAW", "0 0E FF")>
    <InlineData("UNDEF", "0 0F FF")>
    Public Sub EachDataTypeHasItsCode(DataType As String, Signature As String)
        WithForm(
            Sub(Form)
                Form.BroadcastBoolean.Checked = True
                Form.AutoSignature.Checked = False
                Form.DataType.SelectedItem = DataType
                Assert.Equal(Signature, Form.Signature.Text)
            End Sub)
    End Sub
End Class
