''' <summary>
''' Opens the form's port and checks, from the device end, what the buttons write, how CTS holds
''' back a send, and how received bytes become lines of hex. The harness fires pin and data events
''' by hand once the bytes have arrived, so each receive check pairs a device write with a call to
''' DataReceived or PinChanged.
''' </summary>
Public Class PortTests
    <Fact>
    Public Sub SelectingAPortOpensItAt9600WithRtsHandshakeAndLightsTheLamps()
        WithForm(
            Sub(Form)
                ' The 1200 typed before any port is chosen does not survive: opening the port sets
                ' the boxes and the port to 9600, 8 bits, no parity and RTS handshake.
                Form.BaudRateBox.Text = "1200"
                SelectPort(Form)
                Dim Port = HiddenMember(Of IO.Ports.SerialPort)(Form, "COMPort")
                Assert.True(Port.IsOpen)
                Assert.Equal(9600, Port.BaudRate)
                Assert.Equal(IO.Ports.Handshake.RequestToSend, Port.Handshake)
                Assert.Equal({"9600", "8", "None", "RequestToSend"}, {Form.BaudRateBox.Text, Form.BitsBox.Text, Form.ParityBox.Text, Form.FlowControlBox.Text})
                Assert.All({Form.RTSLamp, Form.DTRLamp, Form.CTSLamp, Form.DSRLamp}, Sub(Lamp) Assert.Equal(Color.LightGreen, Lamp.BackColor))
            End Sub)
    End Sub

    <Fact>
    Public Sub PortSettingsReachThePort()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Dim Port = HiddenMember(Of IO.Ports.SerialPort)(Form, "COMPort")
                Form.BaudRateBox.SelectedItem = "1200"
                Form.FlowControlBox.SelectedItem = "None"
                Assert.Equal(1200, Port.BaudRate)
                Assert.Equal(IO.Ports.Handshake.None, Port.Handshake)
            End Sub)
    End Sub

    <Fact>
    Public Sub PinChangesUpdateTheLamps()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    ' Dropping the device end's RTS lowers the port's CTS; only the CTS lamp turns
                    ' gray, while DSR, still held by the device's DTR, stays green.
                    Device.RtsEnable = False
                    PinChanged(Form, IO.Ports.SerialPinChange.CtsChanged)
                    Assert.Equal(Color.Gray, Form.CTSLamp.BackColor)
                    Assert.Equal(Color.LightGreen, Form.DSRLamp.BackColor)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SendTurnsHexPairsAndQuotedTextIntoBytes()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    Form.AsciiHexSelect.Checked = True
                    ' Blanks inside a hex pair are skipped, so "4 1" is 41; quoted text goes out
                    ' as its characters with a doubled quote as one 22; the lone trailing 4 sends
                    ' nothing.
                    Form.Transmitted.Text = "4 1 42 ""x""""y"" 4"
                    Form.SendButton.PerformClick()
                    Assert.Equal("41 42 78 22 79", ReadDevice(Device))

                    ' The Exar modes send a zero after each byte; the FIFO wait that follows needs
                    ' the Exar driver, which only Windows has.
                    Form.EXAR21B.Checked = True
                    Form.Transmitted.Text = "41 ""B"""
                    ' The bytes and their zeros are already written when the call throws, so the
                    ' device still reads them.
                    Assert.Throws(Of EntryPointNotFoundException)(Sub() Form.SendButton.PerformClick())
                    Assert.Equal("41 00 42 00", ReadDevice(Device))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SendAndBreakWaitForCtsOnlyWithRtsHandshake()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    ' Lowers CTS at once and raises it again after one second, returning the task
                    ' that does it.
                    Dim RaiseCtsLater = Function()
                                            Device.RtsEnable = False
                                            Return Threading.Tasks.Task.Delay(1000).ContinueWith(Sub(T) Device.RtsEnable = True)
                                        End Function
                    Form.Transmitted.Text = "43"
                    Dim Waited = Stopwatch.StartNew()
                    RaiseCtsLater()
                    Form.SendButton.PerformClick()
                    ' With RTS handshake the send waits for CTS, so at least about 900 ms pass.
                    Assert.InRange(Waited.ElapsedMilliseconds, 900, 5000)

                    Form.FlowControlBox.SelectedItem = "None"
                    Waited.Restart()
                    Dim Raised = RaiseCtsLater()
                    Form.SendButton.PerformClick()
                    Form.EXAR21B.Checked = True
                    Assert.Throws(Of EntryPointNotFoundException)(Sub() Form.BreakButton.PerformClick())
                    ' With no handshake the send returns at once while CTS is still low, and the
                    ' Exar-mode break throws before the device gets any 00 from it, as the read
                    ' shows.
                    Assert.InRange(Waited.ElapsedMilliseconds, 0, 500)
                    Raised.Wait()
                    Assert.Equal("43 43", ReadDevice(Device))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub BreakSendsAZeroByte()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    Form.BreakButton.PerformClick()
                    Assert.Equal("00", ReadDevice(Device))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub BreakSendAndBreakLoadSendSendTheTelegramAfterTheBreak()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    Form.PollSelect.Checked = True
                    Form.Transmitted.Text = "41 42"
                    Form.BreakSendButton.PerformClick()
                    Assert.Equal("00 41 42", ReadDevice(Device))
                    Form.PNSID.Text = "Q5"
                    ' In poll mode Break/Load/Send writes the break's 00 and then the poll
                    ' telegram for Q5, 00 2F.
                    Form.BreakLoadSendButton.PerformClick()
                    Assert.Equal("00 00 2F", ReadDevice(Device))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub UartReceiveShowsEachTelegramAsGroupedHexAfterItsBreak()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Form.Received.Text = ""
                Using Device = OpenDevice()
                    Device.Write({1, 2, 3, 4, 5, 0}, 0, 6)
                    DataReceived(Form, 6)
                    ' Data alone shows nothing; the telegram reaches Received only when the break
                    ' pin change arrives.
                    Assert.Equal("", Form.Received.Text)
                    PinChanged(Form, IO.Ports.SerialPinChange.Break)
                    ' The trailing 00 is the break and is not shown; the other bytes are grouped
                    ' four at a time, with extra blanks between groups.
                    Assert.Equal("01 02 03 04   05 " & vbCrLf, Form.Received.Text)

                    ' A telegram longer than the buffer holds is shown whole.
                    Form.Received.Text = ""
                    Dim Telegram(600) As Byte
                    Device.Write(Telegram, 0, 601)
                    DataReceived(Form, 601)
                    PinChanged(Form, IO.Ports.SerialPinChange.Break)
                    ' Of the 601 zero bytes the last again counts as the break, so 600 hex pairs
                    ' remain once blanks and line ends are split off.
                    Assert.Equal(600, Form.Received.Text.Split({" "c, vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries).Length)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub ExarReceiveTakesBytePairsEndingInABreak()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Form.EXAR21V.Checked = True
                Form.Received.Text = ""
                Using Device = OpenDevice()
                    Device.Write({&H41, 0, &H42, 0, 0, 6}, 0, 6)
                    DataReceived(Form, 6)
                    ' In Exar modes each byte comes with a second byte: 00 follows a data byte,
                    ' and the pair 00 06 ends the telegram and its line.
                    Assert.Equal("41 42 " & vbCrLf, Form.Received.Text)

                    Device.Write({&H41, 5}, 0, 2)
                    Dim Messages = Answering(Sub() DataReceived(Form, 2))
                    ' A pair whose second byte is 05 makes the form report lost synchronization;
                    ' Answering closes that message box and returns its text.
                    Assert.Equal({"Synchronization lost. Input buffer discarded"}, Messages)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SendAndBreakWithNoPortOpenAskForOne()
        WithForm(
            Sub(Form)
                Dim Messages = Answering(Sub()
                                             Form.SendButton.PerformClick()
                                             Form.BreakButton.PerformClick()
                                     End Sub)
            ' Send and Break report a missing port with different texts, in the order they were
            ' clicked.
            Assert.Equal({"COM port is closed. Please select a COM port", "No COM Port Selected"}, Messages)
            End Sub)
    End Sub
End Class
